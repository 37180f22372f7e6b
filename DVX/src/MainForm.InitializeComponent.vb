Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.gbTrack0 = New System.Windows.Forms.GroupBox
        Me.cbLanguage0 = New System.Windows.Forms.ComboBox
        Me.lAudioLanguage0 = New System.Windows.Forms.Label
        Me.lAudioStream0 = New System.Windows.Forms.Label
        Me.lAudioProfile0 = New System.Windows.Forms.Label
        Me.cbAudiostream0 = New System.Windows.Forms.ComboBox
        Me.lbTrack0Source = New System.Windows.Forms.Label
        Me.bConfigAudio0 = New System.Windows.Forms.Button
        Me.bOpenAudio0 = New System.Windows.Forms.Button
        Me.tbAudioFile0 = New System.Windows.Forms.TextBox
        Me.cbAudioProfiles0 = New System.Windows.Forms.ComboBox
        Me.bConfigAudio1 = New System.Windows.Forms.Button
        Me.bOpenAudio1 = New System.Windows.Forms.Button
        Me.tbAudioFile1 = New System.Windows.Forms.TextBox
        Me.cbAudioProfiles1 = New System.Windows.Forms.ComboBox
        Me.gbAviSynthMenu3 = New System.Windows.Forms.GroupBox
        Me.rbAviSynthMenu15 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu14 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu13 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu12 = New System.Windows.Forms.RadioButton
        Me.gbAviSynthMenu2 = New System.Windows.Forms.GroupBox
        Me.rbAviSynthMenu11 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu10 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu8 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu9 = New System.Windows.Forms.RadioButton
        Me.gbAviSynthMenu0 = New System.Windows.Forms.GroupBox
        Me.rbAviSynthMenu2 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu1 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu3 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu0 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu4 = New System.Windows.Forms.RadioButton
        Me.gbAviSynthMenu1 = New System.Windows.Forms.GroupBox
        Me.rbAviSynthMenu6 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu5 = New System.Windows.Forms.RadioButton
        Me.rbAviSynthMenu7 = New System.Windows.Forms.RadioButton
        Me.gbAssistant = New System.Windows.Forms.GroupBox
        Me.lblTip = New System.Windows.Forms.Label
        Me.bNext = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbPath = New System.Windows.Forms.GroupBox
        Me.tbSource = New System.Windows.Forms.TextBox
        Me.bOpenTargetDir = New System.Windows.Forms.Button
        Me.bOpenSourceFile = New System.Windows.Forms.Button
        Me.labTarget = New System.Windows.Forms.Label
        Me.tbTarget = New System.Windows.Forms.TextBox
        Me.lSource = New System.Windows.Forms.Label
        Me.TheMainMenu = New ImageMainMenu
        Me.il16 = New System.Windows.Forms.ImageList(Me.components)
        Me.tb = New System.Windows.Forms.ToolBar
        Me.tbbSeperator0 = New System.Windows.Forms.ToolBarButton
        Me.tbbOpenProject = New System.Windows.Forms.ToolBarButton
        Me.tbbSaveProject = New System.Windows.Forms.ToolBarButton
        Me.tbbSeperator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbDecrypt = New System.Windows.Forms.ToolBarButton
        Me.tbbCrop = New System.Windows.Forms.ToolBarButton
        Me.tbbAviSynthEditor = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.tbbCompTest = New System.Windows.Forms.ToolBarButton
        Me.tbbEncoder = New System.Windows.Forms.ToolBarButton
        Me.tbbOptions = New System.Windows.Forms.ToolBarButton
        Me.tbbJobs = New System.Windows.Forms.ToolBarButton
        Me.tbbHelp = New System.Windows.Forms.ToolBarButton
        Me.il32 = New System.Windows.Forms.ImageList(Me.components)
        Me.gbTrack1 = New System.Windows.Forms.GroupBox
        Me.cbLanguage1 = New System.Windows.Forms.ComboBox
        Me.lAudioLanguage1 = New System.Windows.Forms.Label
        Me.lAudioStream1 = New System.Windows.Forms.Label
        Me.lAudioProfile1 = New System.Windows.Forms.Label
        Me.cbAudiostream1 = New System.Windows.Forms.ComboBox
        Me.lbTrack1Source = New System.Windows.Forms.Label
        Me.gbSubtitles = New System.Windows.Forms.GroupBox
        Me.clbSubtitles = New System.Windows.Forms.CheckedListBox
        Me.cmSubtitles = New System.Windows.Forms.ContextMenu
        Me.miMoveToTop = New System.Windows.Forms.MenuItem
        Me.ControlTranslationProvider = New ControlTranslationProvider
        Me.MenuItemTranslationProvider = New MenuItemTranslationProvider
        Me.ToolBarButtonTranslationProvider = New ToolBarButtonTranslationProvider
        Me.gbTrack0.SuspendLayout()
        Me.gbAviSynthMenu3.SuspendLayout()
        Me.gbAviSynthMenu2.SuspendLayout()
        Me.gbAviSynthMenu0.SuspendLayout()
        Me.gbAviSynthMenu1.SuspendLayout()
        Me.gbAssistant.SuspendLayout()
        Me.gbPath.SuspendLayout()
        Me.gbTrack1.SuspendLayout()
        Me.gbSubtitles.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbTrack0
        '
        Me.gbTrack0.Controls.Add(Me.cbLanguage0)
        Me.gbTrack0.Controls.Add(Me.lAudioLanguage0)
        Me.gbTrack0.Controls.Add(Me.lAudioStream0)
        Me.gbTrack0.Controls.Add(Me.lAudioProfile0)
        Me.gbTrack0.Controls.Add(Me.cbAudiostream0)
        Me.gbTrack0.Controls.Add(Me.lbTrack0Source)
        Me.gbTrack0.Controls.Add(Me.bConfigAudio0)
        Me.gbTrack0.Controls.Add(Me.bOpenAudio0)
        Me.gbTrack0.Controls.Add(Me.tbAudioFile0)
        Me.gbTrack0.Controls.Add(Me.cbAudioProfiles0)
        Me.gbTrack0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbTrack0.Location = New System.Drawing.Point(8, 256)
        Me.gbTrack0.Name = "gbTrack0"
        Me.gbTrack0.Size = New System.Drawing.Size(728, 72)
        Me.gbTrack0.TabIndex = 32
        Me.gbTrack0.TabStop = False
        Me.gbTrack0.Text = "Audio Track 1"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbTrack0, "Audio Track 1")
        '
        'cbLanguage0
        '
        Me.cbLanguage0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguage0.Location = New System.Drawing.Point(600, 40)
        Me.cbLanguage0.Name = "cbLanguage0"
        Me.cbLanguage0.Size = New System.Drawing.Size(120, 21)
        Me.cbLanguage0.TabIndex = 27
        '
        'lAudioLanguage0
        '
        Me.lAudioLanguage0.Location = New System.Drawing.Point(528, 45)
        Me.lAudioLanguage0.Name = "lAudioLanguage0"
        Me.lAudioLanguage0.Size = New System.Drawing.Size(72, 16)
        Me.lAudioLanguage0.TabIndex = 26
        Me.lAudioLanguage0.Text = "Language:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioLanguage0, "Language:")
        '
        'lAudioStream0
        '
        Me.lAudioStream0.Location = New System.Drawing.Point(280, 45)
        Me.lAudioStream0.Name = "lAudioStream0"
        Me.lAudioStream0.Size = New System.Drawing.Size(64, 16)
        Me.lAudioStream0.TabIndex = 25
        Me.lAudioStream0.Text = "Stream:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioStream0, "Stream:")
        '
        'lAudioProfile0
        '
        Me.lAudioProfile0.Location = New System.Drawing.Point(8, 44)
        Me.lAudioProfile0.Name = "lAudioProfile0"
        Me.lAudioProfile0.Size = New System.Drawing.Size(64, 16)
        Me.lAudioProfile0.TabIndex = 24
        Me.lAudioProfile0.Text = "Profile:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioProfile0, "Profile:")
        '
        'cbAudiostream0
        '
        Me.cbAudiostream0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudiostream0.Enabled = False
        Me.cbAudiostream0.Location = New System.Drawing.Point(344, 40)
        Me.cbAudiostream0.Name = "cbAudiostream0"
        Me.cbAudiostream0.Size = New System.Drawing.Size(176, 21)
        Me.cbAudiostream0.TabIndex = 23
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAudiostream0, "ResAudioStream")
        '
        'lbTrack0Source
        '
        Me.lbTrack0Source.Location = New System.Drawing.Point(8, 20)
        Me.lbTrack0Source.Name = "lbTrack0Source"
        Me.lbTrack0Source.Size = New System.Drawing.Size(64, 16)
        Me.lbTrack0Source.TabIndex = 20
        Me.lbTrack0Source.Text = "Source:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lbTrack0Source, "Source:")
        '
        'bConfigAudio0
        '
        Me.bConfigAudio0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bConfigAudio0.Location = New System.Drawing.Point(632, 16)
        Me.bConfigAudio0.Name = "bConfigAudio0"
        Me.bConfigAudio0.Size = New System.Drawing.Size(88, 20)
        Me.bConfigAudio0.TabIndex = 18
        Me.bConfigAudio0.Text = "Advanced..."
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bConfigAudio0, "Advanced...")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bConfigAudio0, "Opens the dialog for advanced audio settings")
        '
        'bOpenAudio0
        '
        Me.bOpenAudio0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpenAudio0.Location = New System.Drawing.Point(600, 16)
        Me.bOpenAudio0.Name = "bOpenAudio0"
        Me.bOpenAudio0.Size = New System.Drawing.Size(24, 20)
        Me.bOpenAudio0.TabIndex = 16
        Me.bOpenAudio0.Text = "..."
        '
        'tbAudioFile0
        '
        Me.tbAudioFile0.Location = New System.Drawing.Point(72, 16)
        Me.tbAudioFile0.Name = "tbAudioFile0"
        Me.tbAudioFile0.Size = New System.Drawing.Size(520, 20)
        Me.tbAudioFile0.TabIndex = 13
        Me.tbAudioFile0.Text = ""
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbAudioFile0, "ResAudiofile")
        '
        'cbAudioProfiles0
        '
        Me.cbAudioProfiles0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioProfiles0.Location = New System.Drawing.Point(72, 40)
        Me.cbAudioProfiles0.MaxDropDownItems = 20
        Me.cbAudioProfiles0.Name = "cbAudioProfiles0"
        Me.cbAudioProfiles0.Size = New System.Drawing.Size(200, 21)
        Me.cbAudioProfiles0.TabIndex = 14
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAudioProfiles0, "ResAudioProfiles2")
        '
        'bConfigAudio1
        '
        Me.bConfigAudio1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bConfigAudio1.Location = New System.Drawing.Point(632, 16)
        Me.bConfigAudio1.Name = "bConfigAudio1"
        Me.bConfigAudio1.Size = New System.Drawing.Size(88, 20)
        Me.bConfigAudio1.TabIndex = 19
        Me.bConfigAudio1.Text = "Advanced..."
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bConfigAudio1, "Advanced...")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bConfigAudio1, "Opens the dialog for advanced audio settings")
        '
        'bOpenAudio1
        '
        Me.bOpenAudio1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpenAudio1.Location = New System.Drawing.Point(600, 16)
        Me.bOpenAudio1.Name = "bOpenAudio1"
        Me.bOpenAudio1.Size = New System.Drawing.Size(24, 20)
        Me.bOpenAudio1.TabIndex = 17
        Me.bOpenAudio1.Text = "..."
        '
        'tbAudioFile1
        '
        Me.tbAudioFile1.Location = New System.Drawing.Point(72, 16)
        Me.tbAudioFile1.Name = "tbAudioFile1"
        Me.tbAudioFile1.Size = New System.Drawing.Size(520, 20)
        Me.tbAudioFile1.TabIndex = 1
        Me.tbAudioFile1.Text = ""
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbAudioFile1, "ResAudiofile")
        '
        'cbAudioProfiles1
        '
        Me.cbAudioProfiles1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioProfiles1.Location = New System.Drawing.Point(72, 40)
        Me.cbAudioProfiles1.MaxDropDownItems = 20
        Me.cbAudioProfiles1.Name = "cbAudioProfiles1"
        Me.cbAudioProfiles1.Size = New System.Drawing.Size(200, 21)
        Me.cbAudioProfiles1.TabIndex = 15
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAudioProfiles1, "ResAudioProfiles2")
        '
        'gbAviSynthMenu3
        '
        Me.gbAviSynthMenu3.Controls.Add(Me.rbAviSynthMenu15)
        Me.gbAviSynthMenu3.Controls.Add(Me.rbAviSynthMenu14)
        Me.gbAviSynthMenu3.Controls.Add(Me.rbAviSynthMenu13)
        Me.gbAviSynthMenu3.Controls.Add(Me.rbAviSynthMenu12)
        Me.gbAviSynthMenu3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAviSynthMenu3.Location = New System.Drawing.Point(560, 160)
        Me.gbAviSynthMenu3.Name = "gbAviSynthMenu3"
        Me.gbAviSynthMenu3.Size = New System.Drawing.Size(176, 88)
        Me.gbAviSynthMenu3.TabIndex = 48
        Me.gbAviSynthMenu3.TabStop = False
        '
        'rbAviSynthMenu15
        '
        Me.rbAviSynthMenu15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu15.Location = New System.Drawing.Point(16, 64)
        Me.rbAviSynthMenu15.Name = "rbAviSynthMenu15"
        Me.rbAviSynthMenu15.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu15.TabIndex = 0
        '
        'rbAviSynthMenu14
        '
        Me.rbAviSynthMenu14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu14.Location = New System.Drawing.Point(16, 48)
        Me.rbAviSynthMenu14.Name = "rbAviSynthMenu14"
        Me.rbAviSynthMenu14.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu14.TabIndex = 0
        '
        'rbAviSynthMenu13
        '
        Me.rbAviSynthMenu13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu13.Location = New System.Drawing.Point(16, 32)
        Me.rbAviSynthMenu13.Name = "rbAviSynthMenu13"
        Me.rbAviSynthMenu13.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu13.TabIndex = 2
        '
        'rbAviSynthMenu12
        '
        Me.rbAviSynthMenu12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu12.Location = New System.Drawing.Point(16, 16)
        Me.rbAviSynthMenu12.Name = "rbAviSynthMenu12"
        Me.rbAviSynthMenu12.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu12.TabIndex = 5
        '
        'gbAviSynthMenu2
        '
        Me.gbAviSynthMenu2.Controls.Add(Me.rbAviSynthMenu11)
        Me.gbAviSynthMenu2.Controls.Add(Me.rbAviSynthMenu10)
        Me.gbAviSynthMenu2.Controls.Add(Me.rbAviSynthMenu8)
        Me.gbAviSynthMenu2.Controls.Add(Me.rbAviSynthMenu9)
        Me.gbAviSynthMenu2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAviSynthMenu2.Location = New System.Drawing.Point(376, 160)
        Me.gbAviSynthMenu2.Name = "gbAviSynthMenu2"
        Me.gbAviSynthMenu2.Size = New System.Drawing.Size(176, 88)
        Me.gbAviSynthMenu2.TabIndex = 47
        Me.gbAviSynthMenu2.TabStop = False
        '
        'rbAviSynthMenu11
        '
        Me.rbAviSynthMenu11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu11.Location = New System.Drawing.Point(16, 64)
        Me.rbAviSynthMenu11.Name = "rbAviSynthMenu11"
        Me.rbAviSynthMenu11.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu11.TabIndex = 3
        '
        'rbAviSynthMenu10
        '
        Me.rbAviSynthMenu10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu10.Location = New System.Drawing.Point(16, 48)
        Me.rbAviSynthMenu10.Name = "rbAviSynthMenu10"
        Me.rbAviSynthMenu10.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu10.TabIndex = 1
        '
        'rbAviSynthMenu8
        '
        Me.rbAviSynthMenu8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu8.Location = New System.Drawing.Point(16, 16)
        Me.rbAviSynthMenu8.Name = "rbAviSynthMenu8"
        Me.rbAviSynthMenu8.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu8.TabIndex = 5
        '
        'rbAviSynthMenu9
        '
        Me.rbAviSynthMenu9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu9.Location = New System.Drawing.Point(16, 32)
        Me.rbAviSynthMenu9.Name = "rbAviSynthMenu9"
        Me.rbAviSynthMenu9.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu9.TabIndex = 4
        '
        'gbAviSynthMenu0
        '
        Me.gbAviSynthMenu0.BackColor = System.Drawing.SystemColors.Control
        Me.gbAviSynthMenu0.Controls.Add(Me.rbAviSynthMenu2)
        Me.gbAviSynthMenu0.Controls.Add(Me.rbAviSynthMenu1)
        Me.gbAviSynthMenu0.Controls.Add(Me.rbAviSynthMenu3)
        Me.gbAviSynthMenu0.Controls.Add(Me.rbAviSynthMenu0)
        Me.gbAviSynthMenu0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAviSynthMenu0.Location = New System.Drawing.Point(8, 160)
        Me.gbAviSynthMenu0.Name = "gbAviSynthMenu0"
        Me.gbAviSynthMenu0.Size = New System.Drawing.Size(176, 88)
        Me.gbAviSynthMenu0.TabIndex = 46
        Me.gbAviSynthMenu0.TabStop = False
        '
        'rbAviSynthMenu2
        '
        Me.rbAviSynthMenu2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu2.Location = New System.Drawing.Point(16, 48)
        Me.rbAviSynthMenu2.Name = "rbAviSynthMenu2"
        Me.rbAviSynthMenu2.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu2.TabIndex = 2
        '
        'rbAviSynthMenu1
        '
        Me.rbAviSynthMenu1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu1.Location = New System.Drawing.Point(16, 32)
        Me.rbAviSynthMenu1.Name = "rbAviSynthMenu1"
        Me.rbAviSynthMenu1.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu1.TabIndex = 1
        '
        'rbAviSynthMenu3
        '
        Me.rbAviSynthMenu3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu3.Location = New System.Drawing.Point(16, 64)
        Me.rbAviSynthMenu3.Name = "rbAviSynthMenu3"
        Me.rbAviSynthMenu3.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu3.TabIndex = 3
        '
        'rbAviSynthMenu0
        '
        Me.rbAviSynthMenu0.BackColor = System.Drawing.SystemColors.Control
        Me.rbAviSynthMenu0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu0.Location = New System.Drawing.Point(16, 16)
        Me.rbAviSynthMenu0.Name = "rbAviSynthMenu0"
        Me.rbAviSynthMenu0.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu0.TabIndex = 0
        '
        'rbAviSynthMenu4
        '
        Me.rbAviSynthMenu4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu4.Location = New System.Drawing.Point(16, 16)
        Me.rbAviSynthMenu4.Name = "rbAviSynthMenu4"
        Me.rbAviSynthMenu4.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu4.TabIndex = 4
        '
        'gbAviSynthMenu1
        '
        Me.gbAviSynthMenu1.Controls.Add(Me.rbAviSynthMenu6)
        Me.gbAviSynthMenu1.Controls.Add(Me.rbAviSynthMenu5)
        Me.gbAviSynthMenu1.Controls.Add(Me.rbAviSynthMenu7)
        Me.gbAviSynthMenu1.Controls.Add(Me.rbAviSynthMenu4)
        Me.gbAviSynthMenu1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAviSynthMenu1.Location = New System.Drawing.Point(192, 160)
        Me.gbAviSynthMenu1.Name = "gbAviSynthMenu1"
        Me.gbAviSynthMenu1.Size = New System.Drawing.Size(176, 88)
        Me.gbAviSynthMenu1.TabIndex = 45
        Me.gbAviSynthMenu1.TabStop = False
        '
        'rbAviSynthMenu6
        '
        Me.rbAviSynthMenu6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu6.Location = New System.Drawing.Point(16, 48)
        Me.rbAviSynthMenu6.Name = "rbAviSynthMenu6"
        Me.rbAviSynthMenu6.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu6.TabIndex = 3
        '
        'rbAviSynthMenu5
        '
        Me.rbAviSynthMenu5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu5.Location = New System.Drawing.Point(16, 32)
        Me.rbAviSynthMenu5.Name = "rbAviSynthMenu5"
        Me.rbAviSynthMenu5.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu5.TabIndex = 2
        '
        'rbAviSynthMenu7
        '
        Me.rbAviSynthMenu7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAviSynthMenu7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAviSynthMenu7.Location = New System.Drawing.Point(16, 64)
        Me.rbAviSynthMenu7.Name = "rbAviSynthMenu7"
        Me.rbAviSynthMenu7.Size = New System.Drawing.Size(152, 16)
        Me.rbAviSynthMenu7.TabIndex = 1
        '
        'gbAssistant
        '
        Me.gbAssistant.Controls.Add(Me.lblTip)
        Me.gbAssistant.Controls.Add(Me.bNext)
        Me.gbAssistant.Controls.Add(Me.PictureBox1)
        Me.gbAssistant.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gbAssistant.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAssistant.Location = New System.Drawing.Point(8, 416)
        Me.gbAssistant.Name = "gbAssistant"
        Me.gbAssistant.Size = New System.Drawing.Size(728, 72)
        Me.gbAssistant.TabIndex = 44
        Me.gbAssistant.TabStop = False
        Me.gbAssistant.Text = "Assistant"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbAssistant, "Assistant")
        '
        'lblTip
        '
        Me.lblTip.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblTip.Location = New System.Drawing.Point(64, 11)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(568, 56)
        Me.lblTip.TabIndex = 40
        Me.lblTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bNext
        '
        Me.bNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.bNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bNext.Location = New System.Drawing.Point(640, 28)
        Me.bNext.Name = "bNext"
        Me.bNext.Size = New System.Drawing.Size(80, 22)
        Me.bNext.TabIndex = 39
        Me.bNext.Text = "Next"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bNext, "Next")
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bNext, "Displays the next tip")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 26)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'gbPath
        '
        Me.gbPath.Controls.Add(Me.tbSource)
        Me.gbPath.Controls.Add(Me.bOpenTargetDir)
        Me.gbPath.Controls.Add(Me.bOpenSourceFile)
        Me.gbPath.Controls.Add(Me.labTarget)
        Me.gbPath.Controls.Add(Me.tbTarget)
        Me.gbPath.Controls.Add(Me.lSource)
        Me.gbPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPath.Location = New System.Drawing.Point(8, 64)
        Me.gbPath.Name = "gbPath"
        Me.gbPath.Size = New System.Drawing.Size(544, 88)
        Me.gbPath.TabIndex = 41
        Me.gbPath.TabStop = False
        '
        'tbSource
        '
        Me.tbSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSource.Location = New System.Drawing.Point(80, 21)
        Me.tbSource.Name = "tbSource"
        Me.tbSource.Size = New System.Drawing.Size(424, 20)
        Me.tbSource.TabIndex = 38
        Me.tbSource.Text = ""
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbSource, "ResOpenFiles")
        '
        'bOpenTargetDir
        '
        Me.bOpenTargetDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOpenTargetDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpenTargetDir.Location = New System.Drawing.Point(512, 52)
        Me.bOpenTargetDir.Name = "bOpenTargetDir"
        Me.bOpenTargetDir.Size = New System.Drawing.Size(24, 21)
        Me.bOpenTargetDir.TabIndex = 37
        Me.bOpenTargetDir.Text = "..."
        '
        'bOpenSourceFile
        '
        Me.bOpenSourceFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOpenSourceFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpenSourceFile.Location = New System.Drawing.Point(512, 20)
        Me.bOpenSourceFile.Name = "bOpenSourceFile"
        Me.bOpenSourceFile.Size = New System.Drawing.Size(24, 21)
        Me.bOpenSourceFile.TabIndex = 0
        Me.bOpenSourceFile.Text = "..."
        '
        'labTarget
        '
        Me.labTarget.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTarget.Location = New System.Drawing.Point(8, 55)
        Me.labTarget.Name = "labTarget"
        Me.labTarget.Size = New System.Drawing.Size(72, 16)
        Me.labTarget.TabIndex = 36
        Me.labTarget.Text = "Target File:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.labTarget, "Target File:")
        '
        'tbTarget
        '
        Me.tbTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTarget.Location = New System.Drawing.Point(80, 52)
        Me.tbTarget.Name = "tbTarget"
        Me.tbTarget.Size = New System.Drawing.Size(424, 20)
        Me.tbTarget.TabIndex = 35
        Me.tbTarget.Text = ""
        '
        'lSource
        '
        Me.lSource.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lSource.Location = New System.Drawing.Point(8, 24)
        Me.lSource.Name = "lSource"
        Me.lSource.Size = New System.Drawing.Size(72, 16)
        Me.lSource.TabIndex = 4
        Me.lSource.Text = "Source File:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lSource, "Source File:")
        '
        'TheMainMenu
        '
        Me.TheMainMenu.ImageList = Me.il16
        '
        'il16
        '
        Me.il16.ImageSize = New System.Drawing.Size(16, 16)
        Me.il16.ImageStream = CType(resources.GetObject("il16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il16.TransparentColor = System.Drawing.Color.Transparent
        '
        'tb
        '
        Me.tb.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tb.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbSeperator0, Me.tbbOpenProject, Me.tbbSaveProject, Me.tbbSeperator1, Me.tbbDecrypt, Me.tbbCrop, Me.tbbAviSynthEditor, Me.tbbPreview, Me.tbbCompTest, Me.tbbEncoder, Me.tbbOptions, Me.tbbJobs, Me.tbbHelp})
        Me.tb.Dock = System.Windows.Forms.DockStyle.None
        Me.tb.DropDownArrows = True
        Me.tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb.ImageList = Me.il32
        Me.tb.Location = New System.Drawing.Point(4, 0)
        Me.tb.Name = "tb"
        Me.tb.ShowToolTips = True
        Me.tb.Size = New System.Drawing.Size(740, 58)
        Me.tb.TabIndex = 49
        Me.tb.Wrappable = False
        '
        'tbbSeperator0
        '
        Me.tbbSeperator0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbbSeperator0.Text = "Seperator0"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbSeperator0, "Seperator0")
        '
        'tbbOpenProject
        '
        Me.tbbOpenProject.ImageIndex = 0
        Me.tbbOpenProject.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbOpenProject.Text = "Open"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbOpenProject, "Open")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbOpenProject, "Opens a project")
        '
        'tbbSaveProject
        '
        Me.tbbSaveProject.ImageIndex = 1
        Me.tbbSaveProject.Text = "Save"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbSaveProject, "Save")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbSaveProject, "Saves a project")
        '
        'tbbSeperator1
        '
        Me.tbbSeperator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbbSeperator1.Text = "Seperator1"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbSeperator1, "Seperator1")
        '
        'tbbDecrypt
        '
        Me.tbbDecrypt.ImageIndex = 14
        Me.tbbDecrypt.Text = "Decrypt"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbDecrypt, "Decrypt")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbDecrypt, "Copies the DVD to the hard drive")
        '
        'tbbCrop
        '
        Me.tbbCrop.ImageIndex = 2
        Me.tbbCrop.Text = "Crop"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbCrop, "Crop")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbCrop, "Opens the crop dialog")
        '
        'tbbAviSynthEditor
        '
        Me.tbbAviSynthEditor.ImageIndex = 3
        Me.tbbAviSynthEditor.Text = "AviSynth"
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbAviSynthEditor, "Opens the AviSynth editor")
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 5
        Me.tbbPreview.Text = "Preview"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbPreview, "Preview")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbPreview, "Previews the output video")
        '
        'tbbCompTest
        '
        Me.tbbCompTest.ImageIndex = 6
        Me.tbbCompTest.Text = "Comp.Test"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbCompTest, "Comp.Test")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbCompTest, "Starts the compressibility check")
        '
        'tbbEncoder
        '
        Me.tbbEncoder.ImageIndex = 16
        Me.tbbEncoder.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbEncoder.Text = "Encoder"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbEncoder, "Encoder")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbEncoder, "Opens the encoder options dialogs")
        '
        'tbbOptions
        '
        Me.tbbOptions.ImageIndex = 7
        Me.tbbOptions.Text = "Options"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbOptions, "Options")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbOptions, "Opens the options dialog")
        '
        'tbbJobs
        '
        Me.tbbJobs.ImageIndex = 13
        Me.tbbJobs.Text = "Jobs"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbJobs, "Jobs")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbJobs, "Opens the jobs dialog")
        '
        'tbbHelp
        '
        Me.tbbHelp.ImageIndex = 12
        Me.tbbHelp.Text = "Help"
        Me.ToolBarButtonTranslationProvider.SetText_ToolBarButtonTranslationProvider(Me.tbbHelp, "Help")
        Me.ToolBarButtonTranslationProvider.SetToolTip_ToolBarButtonTranslationProvider(Me.tbbHelp, "Opens the help")
        '
        'il32
        '
        Me.il32.ImageSize = New System.Drawing.Size(32, 32)
        Me.il32.ImageStream = CType(resources.GetObject("il32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il32.TransparentColor = System.Drawing.Color.Transparent
        '
        'gbTrack1
        '
        Me.gbTrack1.Controls.Add(Me.cbLanguage1)
        Me.gbTrack1.Controls.Add(Me.lAudioLanguage1)
        Me.gbTrack1.Controls.Add(Me.lAudioStream1)
        Me.gbTrack1.Controls.Add(Me.lAudioProfile1)
        Me.gbTrack1.Controls.Add(Me.cbAudiostream1)
        Me.gbTrack1.Controls.Add(Me.lbTrack1Source)
        Me.gbTrack1.Controls.Add(Me.cbAudioProfiles1)
        Me.gbTrack1.Controls.Add(Me.tbAudioFile1)
        Me.gbTrack1.Controls.Add(Me.bConfigAudio1)
        Me.gbTrack1.Controls.Add(Me.bOpenAudio1)
        Me.gbTrack1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbTrack1.Location = New System.Drawing.Point(8, 336)
        Me.gbTrack1.Name = "gbTrack1"
        Me.gbTrack1.Size = New System.Drawing.Size(728, 72)
        Me.gbTrack1.TabIndex = 50
        Me.gbTrack1.TabStop = False
        Me.gbTrack1.Text = "Audio Track 2"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbTrack1, "Audio Track 2")
        '
        'cbLanguage1
        '
        Me.cbLanguage1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguage1.Location = New System.Drawing.Point(600, 40)
        Me.cbLanguage1.Name = "cbLanguage1"
        Me.cbLanguage1.Size = New System.Drawing.Size(120, 21)
        Me.cbLanguage1.TabIndex = 28
        '
        'lAudioLanguage1
        '
        Me.lAudioLanguage1.Location = New System.Drawing.Point(528, 45)
        Me.lAudioLanguage1.Name = "lAudioLanguage1"
        Me.lAudioLanguage1.Size = New System.Drawing.Size(72, 16)
        Me.lAudioLanguage1.TabIndex = 27
        Me.lAudioLanguage1.Text = "Language:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioLanguage1, "Language:")
        '
        'lAudioStream1
        '
        Me.lAudioStream1.Location = New System.Drawing.Point(280, 45)
        Me.lAudioStream1.Name = "lAudioStream1"
        Me.lAudioStream1.Size = New System.Drawing.Size(64, 16)
        Me.lAudioStream1.TabIndex = 26
        Me.lAudioStream1.Text = "Stream:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioStream1, "Stream:")
        '
        'lAudioProfile1
        '
        Me.lAudioProfile1.Location = New System.Drawing.Point(8, 44)
        Me.lAudioProfile1.Name = "lAudioProfile1"
        Me.lAudioProfile1.Size = New System.Drawing.Size(64, 16)
        Me.lAudioProfile1.TabIndex = 25
        Me.lAudioProfile1.Text = "Profile:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lAudioProfile1, "Profile:")
        '
        'cbAudiostream1
        '
        Me.cbAudiostream1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudiostream1.Enabled = False
        Me.cbAudiostream1.Location = New System.Drawing.Point(344, 40)
        Me.cbAudiostream1.Name = "cbAudiostream1"
        Me.cbAudiostream1.Size = New System.Drawing.Size(176, 21)
        Me.cbAudiostream1.TabIndex = 24
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAudiostream1, "ResAudioStream")
        '
        'lbTrack1Source
        '
        Me.lbTrack1Source.Location = New System.Drawing.Point(8, 20)
        Me.lbTrack1Source.Name = "lbTrack1Source"
        Me.lbTrack1Source.Size = New System.Drawing.Size(64, 16)
        Me.lbTrack1Source.TabIndex = 21
        Me.lbTrack1Source.Text = "Source:"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.lbTrack1Source, "Source:")
        '
        'gbSubtitles
        '
        Me.gbSubtitles.Controls.Add(Me.clbSubtitles)
        Me.gbSubtitles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbSubtitles.Location = New System.Drawing.Point(560, 64)
        Me.gbSubtitles.Name = "gbSubtitles"
        Me.gbSubtitles.Size = New System.Drawing.Size(176, 88)
        Me.gbSubtitles.TabIndex = 51
        Me.gbSubtitles.TabStop = False
        Me.gbSubtitles.Text = "Subtitles"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbSubtitles, "Subtitles")
        '
        'clbSubtitles
        '
        Me.clbSubtitles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbSubtitles.CheckOnClick = True
        Me.clbSubtitles.ContextMenu = Me.cmSubtitles
        Me.clbSubtitles.Location = New System.Drawing.Point(8, 16)
        Me.clbSubtitles.Name = "clbSubtitles"
        Me.clbSubtitles.Size = New System.Drawing.Size(160, 64)
        Me.clbSubtitles.TabIndex = 0
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.clbSubtitles, "Requires MKV instead of AVI and mkvmerge")
        '
        'cmSubtitles
        '
        Me.cmSubtitles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miMoveToTop})
        '
        'miMoveToTop
        '
        Me.miMoveToTop.Index = 0
        Me.miMoveToTop.Text = "Move To The Top"
        Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miMoveToTop, "Move To The Top")
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(742, 499)
        Me.Controls.Add(Me.gbSubtitles)
        Me.Controls.Add(Me.gbTrack1)
        Me.Controls.Add(Me.tb)
        Me.Controls.Add(Me.gbAviSynthMenu3)
        Me.Controls.Add(Me.gbAviSynthMenu2)
        Me.Controls.Add(Me.gbAviSynthMenu0)
        Me.Controls.Add(Me.gbAviSynthMenu1)
        Me.Controls.Add(Me.gbAssistant)
        Me.Controls.Add(Me.gbPath)
        Me.Controls.Add(Me.gbTrack0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.TheMainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DVX"
        Me.gbTrack0.ResumeLayout(False)
        Me.gbAviSynthMenu3.ResumeLayout(False)
        Me.gbAviSynthMenu2.ResumeLayout(False)
        Me.gbAviSynthMenu0.ResumeLayout(False)
        Me.gbAviSynthMenu1.ResumeLayout(False)
        Me.gbAssistant.ResumeLayout(False)
        Me.gbPath.ResumeLayout(False)
        Me.gbTrack1.ResumeLayout(False)
        Me.gbSubtitles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
