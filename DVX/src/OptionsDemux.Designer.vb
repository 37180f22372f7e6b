Partial Public Class OptionsDemux

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Friend WithEvents bMacro As System.Windows.Forms.Button
	Friend WithEvents bBrowse As System.Windows.Forms.Button
	Friend WithEvents gbMPEG2 As System.Windows.Forms.GroupBox
	Friend WithEvents rbX4 As System.Windows.Forms.RadioButton
	Friend WithEvents rbX3 As System.Windows.Forms.RadioButton
	Friend WithEvents rbPVAStrumento As System.Windows.Forms.RadioButton
	Friend WithEvents rbX2 As System.Windows.Forms.RadioButton
	Friend WithEvents rbX1 As System.Windows.Forms.RadioButton
	Friend WithEvents cbProcessLater As System.Windows.Forms.CheckBox
	Friend WithEvents cbShowDialog As System.Windows.Forms.CheckBox
	Friend WithEvents tbTargetDir As System.Windows.Forms.TextBox
	Public WithEvents FieldBindingProvider As ControlFieldBindingProvider
	Friend WithEvents TranslationProvider As ControlTranslationProvider
	Friend WithEvents rbAVIDisabled As System.Windows.Forms.RadioButton
	Friend WithEvents rbAVIDemux As System.Windows.Forms.RadioButton
	Friend WithEvents rbAVIDecode As System.Windows.Forms.RadioButton
	Friend WithEvents cbDecode As System.Windows.Forms.CheckBox
	Friend WithEvents rbDisabled As System.Windows.Forms.RadioButton
	Friend WithEvents gbAVI As System.Windows.Forms.GroupBox
	Friend WithEvents cbDemuxSubtitles As System.Windows.Forms.CheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents rbDVD2AVI As System.Windows.Forms.RadioButton
	Friend WithEvents rbDGIndex As System.Windows.Forms.RadioButton
	Friend WithEvents bDVD2AVI As System.Windows.Forms.Button
	Friend WithEvents bDGIndex As System.Windows.Forms.Button
	Friend WithEvents gbIndexing As System.Windows.Forms.GroupBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cbShowDialog = New System.Windows.Forms.CheckBox
		Me.bMacro = New System.Windows.Forms.Button
		Me.bBrowse = New System.Windows.Forms.Button
		Me.tbTargetDir = New System.Windows.Forms.TextBox
		Me.gbMPEG2 = New System.Windows.Forms.GroupBox
		Me.rbDisabled = New System.Windows.Forms.RadioButton
		Me.rbX4 = New System.Windows.Forms.RadioButton
		Me.rbX3 = New System.Windows.Forms.RadioButton
		Me.rbPVAStrumento = New System.Windows.Forms.RadioButton
		Me.rbX2 = New System.Windows.Forms.RadioButton
		Me.rbX1 = New System.Windows.Forms.RadioButton
		Me.cbProcessLater = New System.Windows.Forms.CheckBox
		Me.FieldBindingProvider = New ControlFieldBindingProvider
		Me.rbAVIDisabled = New System.Windows.Forms.RadioButton
		Me.rbAVIDemux = New System.Windows.Forms.RadioButton
		Me.rbAVIDecode = New System.Windows.Forms.RadioButton
		Me.cbDecode = New System.Windows.Forms.CheckBox
		Me.cbDemuxSubtitles = New System.Windows.Forms.CheckBox
		Me.rbDVD2AVI = New System.Windows.Forms.RadioButton
		Me.rbDGIndex = New System.Windows.Forms.RadioButton
		Me.TranslationProvider = New ControlTranslationProvider
		Me.Label1 = New System.Windows.Forms.Label
		Me.gbIndexing = New System.Windows.Forms.GroupBox
		Me.bDGIndex = New System.Windows.Forms.Button
		Me.bDVD2AVI = New System.Windows.Forms.Button
		Me.gbAVI = New System.Windows.Forms.GroupBox
		Me.gbMPEG2.SuspendLayout()
		Me.gbIndexing.SuspendLayout()
		Me.gbAVI.SuspendLayout()
		Me.SuspendLayout()
		'
		'cbShowDialog
		'
		Me.cbShowDialog.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cbShowDialog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbShowDialog.Location = New System.Drawing.Point(8, 8)
		Me.cbShowDialog.Name = "cbShowDialog"
		Me.FieldBindingProvider.SetSetting(Me.cbShowDialog, "DemuxShowDialog")
		Me.cbShowDialog.Size = New System.Drawing.Size(392, 16)
		Me.cbShowDialog.TabIndex = 49
		Me.cbShowDialog.Text = "Show this dialog before execution"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.cbShowDialog, "Show this dialog before execution")
		'
		'bMacro
		'
		Me.bMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bMacro.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bMacro.Location = New System.Drawing.Point(376, 104)
		Me.bMacro.Name = "bMacro"
		Me.bMacro.Size = New System.Drawing.Size(24, 21)
		Me.bMacro.TabIndex = 8
		Me.bMacro.Text = "%"
		'
		'bBrowse
		'
		Me.bBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bBrowse.Location = New System.Drawing.Point(344, 104)
		Me.bBrowse.Name = "bBrowse"
		Me.bBrowse.Size = New System.Drawing.Size(24, 21)
		Me.bBrowse.TabIndex = 7
		Me.bBrowse.Text = "..."
		'
		'tbTargetDir
		'
		Me.tbTargetDir.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.tbTargetDir.BackColor = System.Drawing.SystemColors.Window
		Me.tbTargetDir.Location = New System.Drawing.Point(8, 104)
		Me.tbTargetDir.Name = "tbTargetDir"
		Me.FieldBindingProvider.SetSetting(Me.tbTargetDir, "DemuxTargetDir")
		Me.tbTargetDir.Size = New System.Drawing.Size(328, 20)
		Me.tbTargetDir.TabIndex = 6
		Me.tbTargetDir.Text = ""
		'
		'gbMPEG2
		'
		Me.gbMPEG2.Controls.Add(Me.rbDisabled)
		Me.gbMPEG2.Controls.Add(Me.rbX4)
		Me.gbMPEG2.Controls.Add(Me.rbX3)
		Me.gbMPEG2.Controls.Add(Me.rbPVAStrumento)
		Me.gbMPEG2.Controls.Add(Me.rbX2)
		Me.gbMPEG2.Controls.Add(Me.rbX1)
		Me.gbMPEG2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.gbMPEG2.Location = New System.Drawing.Point(8, 136)
		Me.gbMPEG2.Name = "gbMPEG2"
		Me.gbMPEG2.Size = New System.Drawing.Size(184, 184)
		Me.gbMPEG2.TabIndex = 47
		Me.gbMPEG2.TabStop = False
		Me.gbMPEG2.Text = "MPEG2"
		'
		'rbDisabled
		'
		Me.rbDisabled.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbDisabled.Location = New System.Drawing.Point(16, 24)
		Me.rbDisabled.Name = "rbDisabled"
		Me.FieldBindingProvider.SetSetting(Me.rbDisabled, "DemuxDisabled")
		Me.rbDisabled.Size = New System.Drawing.Size(144, 16)
		Me.rbDisabled.TabIndex = 6
		Me.rbDisabled.Text = "Disabled"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.rbDisabled, "Disabled")
		'
		'rbX4
		'
		Me.rbX4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbX4.Location = New System.Drawing.Point(16, 104)
		Me.rbX4.Name = "rbX4"
		Me.FieldBindingProvider.SetSetting(Me.rbX4, "DemuxX4")
		Me.rbX4.Size = New System.Drawing.Size(144, 16)
		Me.rbX4.TabIndex = 5
		Me.rbX4.Text = "X AC3-WAV + MP2-WAV"
		'
		'rbX3
		'
		Me.rbX3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbX3.Location = New System.Drawing.Point(16, 72)
		Me.rbX3.Name = "rbX3"
		Me.FieldBindingProvider.SetSetting(Me.rbX3, "DemuxX2")
		Me.rbX3.Size = New System.Drawing.Size(144, 16)
		Me.rbX3.TabIndex = 4
		Me.rbX3.Text = "X MP2-WAV"
		'
		'rbPVAStrumento
		'
		Me.rbPVAStrumento.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbPVAStrumento.Location = New System.Drawing.Point(16, 40)
		Me.rbPVAStrumento.Name = "rbPVAStrumento"
		Me.FieldBindingProvider.SetSetting(Me.rbPVAStrumento, "DemuxPVAStrumento")
		Me.rbPVAStrumento.Size = New System.Drawing.Size(144, 16)
		Me.rbPVAStrumento.TabIndex = 3
		Me.rbPVAStrumento.Text = "PVAStrumento"
		'
		'rbX2
		'
		Me.rbX2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbX2.Location = New System.Drawing.Point(16, 88)
		Me.rbX2.Name = "rbX2"
		Me.FieldBindingProvider.SetSetting(Me.rbX2, "DemuxX3")
		Me.rbX2.Size = New System.Drawing.Size(144, 16)
		Me.rbX2.TabIndex = 2
		Me.rbX2.Text = "X AC3-WAV + MP2"
		'
		'rbX1
		'
		Me.rbX1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbX1.Location = New System.Drawing.Point(16, 56)
		Me.rbX1.Name = "rbX1"
		Me.FieldBindingProvider.SetSetting(Me.rbX1, "DemuxX1")
		Me.rbX1.Size = New System.Drawing.Size(144, 16)
		Me.rbX1.TabIndex = 1
		Me.rbX1.Text = "X MP2"
		'
		'cbProcessLater
		'
		Me.cbProcessLater.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cbProcessLater.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbProcessLater.Location = New System.Drawing.Point(8, 48)
		Me.cbProcessLater.Name = "cbProcessLater"
		Me.FieldBindingProvider.SetSetting(Me.cbProcessLater, "DemuxProcessLater")
		Me.cbProcessLater.Size = New System.Drawing.Size(392, 16)
		Me.cbProcessLater.TabIndex = 3
		Me.cbProcessLater.Text = "Process Later"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.cbProcessLater, "Process Later")
		'
		'FieldBindingProvider
		'
		Me.FieldBindingProvider.BindingType = GetType(DVXProject)
		'
		'rbAVIDisabled
		'
		Me.rbAVIDisabled.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.rbAVIDisabled.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbAVIDisabled.Location = New System.Drawing.Point(16, 24)
		Me.rbAVIDisabled.Name = "rbAVIDisabled"
		Me.FieldBindingProvider.SetSetting(Me.rbAVIDisabled, "DemuxAVIDisabled")
		Me.rbAVIDisabled.Size = New System.Drawing.Size(168, 16)
		Me.rbAVIDisabled.TabIndex = 0
		Me.rbAVIDisabled.Text = "Disabled"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.rbAVIDisabled, "Disabled")
		'
		'rbAVIDemux
		'
		Me.rbAVIDemux.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.rbAVIDemux.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbAVIDemux.Location = New System.Drawing.Point(16, 40)
		Me.rbAVIDemux.Name = "rbAVIDemux"
		Me.FieldBindingProvider.SetSetting(Me.rbAVIDemux, "DemuxAVIDemux")
		Me.rbAVIDemux.Size = New System.Drawing.Size(168, 16)
		Me.rbAVIDemux.TabIndex = 1
		Me.rbAVIDemux.Text = "Demux"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.rbAVIDemux, "Demux")
		'
		'rbAVIDecode
		'
		Me.rbAVIDecode.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.rbAVIDecode.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbAVIDecode.Location = New System.Drawing.Point(16, 56)
		Me.rbAVIDecode.Name = "rbAVIDecode"
		Me.FieldBindingProvider.SetSetting(Me.rbAVIDecode, "DemuxAVIDecode")
		Me.rbAVIDecode.Size = New System.Drawing.Size(168, 16)
		Me.rbAVIDecode.TabIndex = 2
		Me.rbAVIDecode.Text = "Decode"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.rbAVIDecode, "Decode")
		'
		'cbDecode
		'
		Me.cbDecode.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cbDecode.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbDecode.Location = New System.Drawing.Point(8, 32)
		Me.cbDecode.Name = "cbDecode"
		Me.FieldBindingProvider.SetSetting(Me.cbDecode, "DemuxDecode")
		Me.cbDecode.Size = New System.Drawing.Size(392, 16)
		Me.cbDecode.TabIndex = 51
		Me.cbDecode.Text = "Decode MP2"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.cbDecode, "Decode MP2")
		'
		'cbDemuxSubtitles
		'
		Me.cbDemuxSubtitles.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbDemuxSubtitles.Location = New System.Drawing.Point(8, 64)
		Me.cbDemuxSubtitles.Name = "cbDemuxSubtitles"
		Me.FieldBindingProvider.SetSetting(Me.cbDemuxSubtitles, "DemuxSubtitles")
		Me.cbDemuxSubtitles.Size = New System.Drawing.Size(392, 16)
		Me.cbDemuxSubtitles.TabIndex = 52
		Me.cbDemuxSubtitles.Text = "Demux Subtitles"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.cbDemuxSubtitles, "Demux Subtitles")
		Me.TranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbDemuxSubtitles, "Extracts subtitles with VSRip.")
		'
		'rbDVD2AVI
		'
		Me.rbDVD2AVI.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbDVD2AVI.Location = New System.Drawing.Point(16, 24)
		Me.rbDVD2AVI.Name = "rbDVD2AVI"
		Me.FieldBindingProvider.SetSetting(Me.rbDVD2AVI, "DVD2AVI")
		Me.rbDVD2AVI.Size = New System.Drawing.Size(88, 24)
		Me.rbDVD2AVI.TabIndex = 0
		Me.rbDVD2AVI.Text = "DVD2AVI"
		'
		'rbDGIndex
		'
		Me.rbDGIndex.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rbDGIndex.Location = New System.Drawing.Point(16, 56)
		Me.rbDGIndex.Name = "rbDGIndex"
		Me.FieldBindingProvider.SetSetting(Me.rbDGIndex, "DGIndex")
		Me.rbDGIndex.Size = New System.Drawing.Size(88, 24)
		Me.rbDGIndex.TabIndex = 1
		Me.rbDGIndex.Text = "DGIndex"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 88)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(192, 16)
		Me.Label1.TabIndex = 53
		Me.Label1.Text = "Target Directory:"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.Label1, "Target Directory:")
		'
		'gbIndexing
		'
		Me.gbIndexing.Controls.Add(Me.bDGIndex)
		Me.gbIndexing.Controls.Add(Me.bDVD2AVI)
		Me.gbIndexing.Controls.Add(Me.rbDGIndex)
		Me.gbIndexing.Controls.Add(Me.rbDVD2AVI)
		Me.gbIndexing.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.gbIndexing.Location = New System.Drawing.Point(200, 224)
		Me.gbIndexing.Name = "gbIndexing"
		Me.gbIndexing.Size = New System.Drawing.Size(200, 96)
		Me.gbIndexing.TabIndex = 54
		Me.gbIndexing.TabStop = False
		Me.gbIndexing.Text = "Indexing"
		Me.TranslationProvider.SetText_ControlTranslationProvider(Me.gbIndexing, "Indexing")
		'
		'bDGIndex
		'
		Me.bDGIndex.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bDGIndex.Location = New System.Drawing.Point(112, 56)
		Me.bDGIndex.Name = "bDGIndex"
		Me.bDGIndex.Size = New System.Drawing.Size(24, 24)
		Me.bDGIndex.TabIndex = 3
		Me.bDGIndex.Text = "..."
		'
		'bDVD2AVI
		'
		Me.bDVD2AVI.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.bDVD2AVI.Location = New System.Drawing.Point(112, 24)
		Me.bDVD2AVI.Name = "bDVD2AVI"
		Me.bDVD2AVI.Size = New System.Drawing.Size(24, 24)
		Me.bDVD2AVI.TabIndex = 2
		Me.bDVD2AVI.Text = "..."
		'
		'gbAVI
		'
		Me.gbAVI.Controls.Add(Me.rbAVIDecode)
		Me.gbAVI.Controls.Add(Me.rbAVIDemux)
		Me.gbAVI.Controls.Add(Me.rbAVIDisabled)
		Me.gbAVI.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.gbAVI.Location = New System.Drawing.Point(200, 136)
		Me.gbAVI.Name = "gbAVI"
		Me.gbAVI.Size = New System.Drawing.Size(200, 80)
		Me.gbAVI.TabIndex = 50
		Me.gbAVI.TabStop = False
		Me.gbAVI.Text = "AVI"
		'
		'OptionsDemux
		'
		Me.ControlFieldBindingProvider = Me.FieldBindingProvider
		Me.Controls.Add(Me.gbIndexing)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.cbDemuxSubtitles)
		Me.Controls.Add(Me.cbDecode)
		Me.Controls.Add(Me.gbAVI)
		Me.Controls.Add(Me.cbShowDialog)
		Me.Controls.Add(Me.gbMPEG2)
		Me.Controls.Add(Me.cbProcessLater)
		Me.Controls.Add(Me.bMacro)
		Me.Controls.Add(Me.bBrowse)
		Me.Controls.Add(Me.tbTargetDir)
		Me.ControlTranslationProvider = Me.TranslationProvider
		Me.Name = "OptionsDemux"
		Me.Size = New System.Drawing.Size(408, 336)
		Me.gbMPEG2.ResumeLayout(False)
		Me.gbIndexing.ResumeLayout(False)
		Me.gbAVI.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
