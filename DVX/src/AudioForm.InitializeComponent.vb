Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form
#Region " Windows-Generiert "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbProfiles = New System.Windows.Forms.GroupBox
        Me.lbProfiles = New System.Windows.Forms.ListBox
        Me.bDown = New System.Windows.Forms.Button
        Me.bUp = New System.Windows.Forms.Button
        Me.bLoad = New System.Windows.Forms.Button
        Me.bDelete = New System.Windows.Forms.Button
        Me.bSave = New System.Windows.Forms.Button
        Me.tbProfile = New System.Windows.Forms.TextBox
        Me.ll_BeSweet = New System.Windows.Forms.LinkLabel
        Me.lSubstream = New System.Windows.Forms.Label
        Me.cbAudiostream = New System.Windows.Forms.ComboBox
        Me.cbLogfile = New System.Windows.Forms.CheckBox
        Me.cbx2ch = New System.Windows.Forms.CheckBox
        Me.lbStereo = New System.Windows.Forms.Label
        Me.cbStereo = New System.Windows.Forms.ComboBox
        Me.cbAzidAutoGain = New System.Windows.Forms.CheckBox
        Me.tbAzidGain = New System.Windows.Forms.TextBox
        Me.l_LFE = New System.Windows.Forms.Label
        Me.tbAzidLFE = New System.Windows.Forms.TextBox
        Me.labAzidGain = New System.Windows.Forms.Label
        Me.labAzidDC = New System.Windows.Forms.Label
        Me.cbAzidDynamic = New System.Windows.Forms.ComboBox
        Me.cbxAzidReduction = New System.Windows.Forms.CheckBox
        Me.gbDelay = New System.Windows.Forms.GroupBox
        Me.rbDelayFix = New System.Windows.Forms.RadioButton
        Me.rbDelayAuto = New System.Windows.Forms.RadioButton
        Me.rbDelayDisabled = New System.Windows.Forms.RadioButton
        Me.gbGain = New System.Windows.Forms.GroupBox
        Me.rbBeSweetOTOPostGain = New System.Windows.Forms.RadioButton
        Me.rbOTANoGain = New System.Windows.Forms.RadioButton
        Me.rbPre = New System.Windows.Forms.RadioButton
        Me.rbHybrid = New System.Windows.Forms.RadioButton
        Me.lBoostLF = New System.Windows.Forms.Label
        Me.lBoostFactor = New System.Windows.Forms.Label
        Me.tbBoostLimit = New System.Windows.Forms.TextBox
        Me.tbBoost = New System.Windows.Forms.TextBox
        Me.lBoostMode = New System.Windows.Forms.Label
        Me.cbBoost = New System.Windows.Forms.ComboBox
        Me.cbLameCBR = New System.Windows.Forms.CheckBox
        Me.cbLameError = New System.Windows.Forms.CheckBox
        Me.cbLameScale = New System.Windows.Forms.CheckBox
        Me.labAlt = New System.Windows.Forms.Label
        Me.cbLame = New System.Windows.Forms.ComboBox
        Me.cbOGG51 = New System.Windows.Forms.CheckBox
        Me.lOggQuality = New System.Windows.Forms.Label
        Me.cbOGG = New System.Windows.Forms.ComboBox
        Me.gbGeneral = New System.Windows.Forms.GroupBox
        Me.bBatchMacro = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbSubtitle = New System.Windows.Forms.ComboBox
        Me.bOpenSubtitle = New System.Windows.Forms.Button
        Me.lSubtitle = New System.Windows.Forms.Label
        Me.lLanguage = New System.Windows.Forms.Label
        Me.cbLanguage = New System.Windows.Forms.ComboBox
        Me.lSkew = New System.Windows.Forms.Label
        Me.tbSkew = New System.Windows.Forms.TextBox
        Me.labBitrate = New System.Windows.Forms.Label
        Me.tbBitrate = New System.Windows.Forms.TextBox
        Me.bOpen = New System.Windows.Forms.Button
        Me.tbBatch = New System.Windows.Forms.TextBox
        Me.gbVDM = New System.Windows.Forms.GroupBox
        Me.bMacroVD = New System.Windows.Forms.Button
        Me.tbVD = New System.Windows.Forms.TextBox
        Me.bRun = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.bCancel = New System.Windows.Forms.Button
        Me.bMacroBS = New System.Windows.Forms.Button
        Me.tbBS = New System.Windows.Forms.TextBox
        Me.gbcBeSweet = New DVX.GroupBoxContainer
        Me.pOta = New DVX.GroupBoxContainer.Page
        Me.pAzid = New DVX.GroupBoxContainer.Page
        Me.pOgg = New DVX.GroupBoxContainer.Page
        Me.pLame = New DVX.GroupBoxContainer.Page
        Me.pBsn = New DVX.GroupBoxContainer.Page
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbBsnBitrate = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbBsnHintForStreaming = New System.Windows.Forms.ComboBox
        Me.cbBsnExportAAC = New System.Windows.Forms.ComboBox
        Me.cbBsnMuxIntoVideo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbBsnUsePNS = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbBsnDownmix = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbBsnAacProfile = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbBsnCodecQuality = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbBsnVbr = New System.Windows.Forms.ComboBox
        Me.cbBsnBackup = New System.Windows.Forms.CheckBox
        Me.cbBsnConfig = New System.Windows.Forms.CheckBox
        Me.cbBsnChannel = New System.Windows.Forms.ComboBox
        Me.lBsnChannel = New System.Windows.Forms.Label
        Me.pBoost = New DVX.GroupBoxContainer.Page
        Me.pCore = New DVX.GroupBoxContainer.Page
        Me.pShibatch = New DVX.GroupBoxContainer.Page
        Me.lShibatchRate = New System.Windows.Forms.Label
        Me.cbShibatchRate = New System.Windows.Forms.ComboBox
        Me.lbBeSweet = New System.Windows.Forms.ListBox
        Me.TheControlTranslationProvider = New DVX.ControlTranslationProvider
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pNET11Bug = New System.Windows.Forms.Panel
        Me.gbProfiles.SuspendLayout()
        Me.gbDelay.SuspendLayout()
        Me.gbGain.SuspendLayout()
        Me.gbGeneral.SuspendLayout()
        Me.gbVDM.SuspendLayout()
        Me.gbcBeSweet.SuspendLayout()
        Me.pOta.SuspendLayout()
        Me.pAzid.SuspendLayout()
        Me.pOgg.SuspendLayout()
        Me.pLame.SuspendLayout()
        Me.pBsn.SuspendLayout()
        Me.pBoost.SuspendLayout()
        Me.pCore.SuspendLayout()
        Me.pShibatch.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pNET11Bug.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbProfiles
        '
        Me.gbProfiles.BackColor = System.Drawing.SystemColors.Control
        Me.gbProfiles.Controls.Add(Me.lbProfiles)
        Me.gbProfiles.Controls.Add(Me.bDown)
        Me.gbProfiles.Controls.Add(Me.bUp)
        Me.gbProfiles.Controls.Add(Me.bLoad)
        Me.gbProfiles.Controls.Add(Me.bDelete)
        Me.gbProfiles.Controls.Add(Me.bSave)
        Me.gbProfiles.Controls.Add(Me.tbProfile)
        Me.gbProfiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbProfiles.Location = New System.Drawing.Point(8, 8)
        Me.gbProfiles.Name = "gbProfiles"
        Me.gbProfiles.Size = New System.Drawing.Size(272, 192)
        Me.gbProfiles.TabIndex = 33
        Me.gbProfiles.TabStop = False
        Me.gbProfiles.Text = "Profiles"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbProfiles, "Profiles")
        '
        'lbProfiles
        '
        Me.lbProfiles.Location = New System.Drawing.Point(8, 56)
        Me.lbProfiles.Name = "lbProfiles"
        Me.lbProfiles.Size = New System.Drawing.Size(168, 121)
        Me.lbProfiles.TabIndex = 8
        '
        'bDown
        '
        Me.bDown.Enabled = False
        Me.bDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDown.Location = New System.Drawing.Point(184, 152)
        Me.bDown.Name = "bDown"
        Me.bDown.Size = New System.Drawing.Size(80, 24)
        Me.bDown.TabIndex = 7
        Me.bDown.Text = "Down"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bDown, "Down")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bDown, "Moves the selected item down.")
        '
        'bUp
        '
        Me.bUp.Enabled = False
        Me.bUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bUp.Location = New System.Drawing.Point(184, 128)
        Me.bUp.Name = "bUp"
        Me.bUp.Size = New System.Drawing.Size(80, 24)
        Me.bUp.TabIndex = 6
        Me.bUp.Text = "Up"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bUp, "Up")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bUp, "Moves the selected item up.")
        '
        'bLoad
        '
        Me.bLoad.Enabled = False
        Me.bLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bLoad.Location = New System.Drawing.Point(184, 80)
        Me.bLoad.Name = "bLoad"
        Me.bLoad.Size = New System.Drawing.Size(80, 24)
        Me.bLoad.TabIndex = 5
        Me.bLoad.Text = "Load"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bLoad, "Load")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bLoad, "Loads the selected item.")
        '
        'bDelete
        '
        Me.bDelete.Enabled = False
        Me.bDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDelete.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bDelete.Location = New System.Drawing.Point(184, 104)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(80, 24)
        Me.bDelete.TabIndex = 4
        Me.bDelete.Text = "Delete"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bDelete, "Delete")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bDelete, "Deletes the selected item.")
        '
        'bSave
        '
        Me.bSave.Enabled = False
        Me.bSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bSave.Location = New System.Drawing.Point(184, 56)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(80, 24)
        Me.bSave.TabIndex = 3
        Me.bSave.Text = "Save"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bSave, "Save")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bSave, "Saves a profile.")
        '
        'tbProfile
        '
        Me.tbProfile.Location = New System.Drawing.Point(8, 24)
        Me.tbProfile.Name = "tbProfile"
        Me.tbProfile.Size = New System.Drawing.Size(256, 20)
        Me.tbProfile.TabIndex = 1
        Me.tbProfile.Text = ""
        '
        'll_BeSweet
        '
        Me.ll_BeSweet.Location = New System.Drawing.Point(16, 72)
        Me.ll_BeSweet.Name = "ll_BeSweet"
        Me.ll_BeSweet.Size = New System.Drawing.Size(216, 16)
        Me.ll_BeSweet.TabIndex = 4
        Me.ll_BeSweet.TabStop = True
        Me.ll_BeSweet.Text = "BeSweet"
        '
        'lSubstream
        '
        Me.lSubstream.Location = New System.Drawing.Point(16, 24)
        Me.lSubstream.Name = "lSubstream"
        Me.lSubstream.Size = New System.Drawing.Size(216, 16)
        Me.lSubstream.TabIndex = 3
        Me.lSubstream.Text = "Input Stream:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lSubstream, "Input Stream:")
        '
        'cbAudiostream
        '
        Me.cbAudiostream.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudiostream.Location = New System.Drawing.Point(16, 40)
        Me.cbAudiostream.Name = "cbAudiostream"
        Me.cbAudiostream.Size = New System.Drawing.Size(224, 21)
        Me.cbAudiostream.TabIndex = 2
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAudiostream, "ResAudioStream")
        '
        'cbLogfile
        '
        Me.cbLogfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbLogfile.Location = New System.Drawing.Point(264, 48)
        Me.cbLogfile.Name = "cbLogfile"
        Me.cbLogfile.Size = New System.Drawing.Size(224, 16)
        Me.cbLogfile.TabIndex = 1
        Me.cbLogfile.Text = "Logfile"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbLogfile, "Logfile")
        '
        'cbx2ch
        '
        Me.cbx2ch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbx2ch.Location = New System.Drawing.Point(264, 24)
        Me.cbx2ch.Name = "cbx2ch"
        Me.cbx2ch.Size = New System.Drawing.Size(224, 16)
        Me.cbx2ch.TabIndex = 0
        Me.cbx2ch.Text = "2 Channel"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbx2ch, "2 Channel")
        '
        'lbStereo
        '
        Me.lbStereo.Location = New System.Drawing.Point(256, 48)
        Me.lbStereo.Name = "lbStereo"
        Me.lbStereo.Size = New System.Drawing.Size(144, 16)
        Me.lbStereo.TabIndex = 10
        Me.lbStereo.Text = "Stereo:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lbStereo, "Stereo:")
        '
        'cbStereo
        '
        Me.cbStereo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStereo.Location = New System.Drawing.Point(400, 44)
        Me.cbStereo.Name = "cbStereo"
        Me.cbStereo.Size = New System.Drawing.Size(88, 21)
        Me.cbStereo.TabIndex = 9
        '
        'cbAzidAutoGain
        '
        Me.cbAzidAutoGain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAzidAutoGain.Location = New System.Drawing.Point(16, 48)
        Me.cbAzidAutoGain.Name = "cbAzidAutoGain"
        Me.cbAzidAutoGain.Size = New System.Drawing.Size(112, 16)
        Me.cbAzidAutoGain.TabIndex = 8
        Me.cbAzidAutoGain.Text = "Auto Gain"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbAzidAutoGain, "Auto Gain")
        '
        'tbAzidGain
        '
        Me.tbAzidGain.Location = New System.Drawing.Point(88, 104)
        Me.tbAzidGain.Name = "tbAzidGain"
        Me.tbAzidGain.Size = New System.Drawing.Size(40, 20)
        Me.tbAzidGain.TabIndex = 7
        Me.tbAzidGain.Text = ""
        Me.tbAzidGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'l_LFE
        '
        Me.l_LFE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.l_LFE.Location = New System.Drawing.Point(16, 83)
        Me.l_LFE.Name = "l_LFE"
        Me.l_LFE.Size = New System.Drawing.Size(72, 16)
        Me.l_LFE.TabIndex = 6
        Me.l_LFE.Text = "LFE To LR:"
        '
        'tbAzidLFE
        '
        Me.tbAzidLFE.Location = New System.Drawing.Point(88, 80)
        Me.tbAzidLFE.Name = "tbAzidLFE"
        Me.tbAzidLFE.Size = New System.Drawing.Size(40, 20)
        Me.tbAzidLFE.TabIndex = 5
        Me.tbAzidLFE.Text = ""
        Me.tbAzidLFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labAzidGain
        '
        Me.labAzidGain.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labAzidGain.Location = New System.Drawing.Point(16, 107)
        Me.labAzidGain.Name = "labAzidGain"
        Me.labAzidGain.Size = New System.Drawing.Size(72, 16)
        Me.labAzidGain.TabIndex = 4
        Me.labAzidGain.Text = "Gain:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.labAzidGain, "Gain:")
        '
        'labAzidDC
        '
        Me.labAzidDC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labAzidDC.Location = New System.Drawing.Point(256, 24)
        Me.labAzidDC.Name = "labAzidDC"
        Me.labAzidDC.Size = New System.Drawing.Size(144, 16)
        Me.labAzidDC.TabIndex = 2
        Me.labAzidDC.Text = "Dynamic Compression:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.labAzidDC, "Dynamic Compression:")
        '
        'cbAzidDynamic
        '
        Me.cbAzidDynamic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAzidDynamic.ItemHeight = 13
        Me.cbAzidDynamic.Location = New System.Drawing.Point(400, 20)
        Me.cbAzidDynamic.Name = "cbAzidDynamic"
        Me.cbAzidDynamic.Size = New System.Drawing.Size(88, 21)
        Me.cbAzidDynamic.TabIndex = 1
        '
        'cbxAzidReduction
        '
        Me.cbxAzidReduction.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAzidReduction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbxAzidReduction.Location = New System.Drawing.Point(16, 24)
        Me.cbxAzidReduction.Name = "cbxAzidReduction"
        Me.cbxAzidReduction.Size = New System.Drawing.Size(232, 16)
        Me.cbxAzidReduction.TabIndex = 0
        Me.cbxAzidReduction.Text = "Dialog Normalization Reduction"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbxAzidReduction, "Dialog Normalization Reduction")
        '
        'gbDelay
        '
        Me.gbDelay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbDelay.Controls.Add(Me.rbDelayFix)
        Me.gbDelay.Controls.Add(Me.rbDelayAuto)
        Me.gbDelay.Controls.Add(Me.rbDelayDisabled)
        Me.gbDelay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbDelay.Location = New System.Drawing.Point(8, 8)
        Me.gbDelay.Name = "gbDelay"
        Me.gbDelay.Size = New System.Drawing.Size(160, 104)
        Me.gbDelay.TabIndex = 8
        Me.gbDelay.TabStop = False
        Me.gbDelay.Text = "Skew"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbDelay, "Skew")
        '
        'rbDelayFix
        '
        Me.rbDelayFix.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDelayFix.Location = New System.Drawing.Point(16, 56)
        Me.rbDelayFix.Name = "rbDelayFix"
        Me.rbDelayFix.Size = New System.Drawing.Size(136, 16)
        Me.rbDelayFix.TabIndex = 5
        Me.rbDelayFix.Text = "Fix"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.rbDelayFix, "Fix")
        '
        'rbDelayAuto
        '
        Me.rbDelayAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDelayAuto.Location = New System.Drawing.Point(16, 40)
        Me.rbDelayAuto.Name = "rbDelayAuto"
        Me.rbDelayAuto.Size = New System.Drawing.Size(136, 16)
        Me.rbDelayAuto.TabIndex = 4
        Me.rbDelayAuto.Text = "Auto"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.rbDelayAuto, "Auto")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.rbDelayAuto, "ResBeSweetVOBAutoSkew")
        '
        'rbDelayDisabled
        '
        Me.rbDelayDisabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDelayDisabled.Location = New System.Drawing.Point(16, 24)
        Me.rbDelayDisabled.Name = "rbDelayDisabled"
        Me.rbDelayDisabled.Size = New System.Drawing.Size(136, 16)
        Me.rbDelayDisabled.TabIndex = 3
        Me.rbDelayDisabled.Text = "Disabled"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.rbDelayDisabled, "Disabled")
        '
        'gbGain
        '
        Me.gbGain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbGain.Controls.Add(Me.rbBeSweetOTOPostGain)
        Me.gbGain.Controls.Add(Me.rbOTANoGain)
        Me.gbGain.Controls.Add(Me.rbPre)
        Me.gbGain.Controls.Add(Me.rbHybrid)
        Me.gbGain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbGain.Location = New System.Drawing.Point(176, 8)
        Me.gbGain.Name = "gbGain"
        Me.gbGain.Size = New System.Drawing.Size(176, 104)
        Me.gbGain.TabIndex = 7
        Me.gbGain.TabStop = False
        Me.gbGain.Text = "Gain"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbGain, "Gain")
        '
        'rbBeSweetOTOPostGain
        '
        Me.rbBeSweetOTOPostGain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbBeSweetOTOPostGain.Location = New System.Drawing.Point(16, 56)
        Me.rbBeSweetOTOPostGain.Name = "rbBeSweetOTOPostGain"
        Me.rbBeSweetOTOPostGain.Size = New System.Drawing.Size(136, 16)
        Me.rbBeSweetOTOPostGain.TabIndex = 4
        Me.rbBeSweetOTOPostGain.Text = "Post"
        '
        'rbOTANoGain
        '
        Me.rbOTANoGain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbOTANoGain.Location = New System.Drawing.Point(16, 24)
        Me.rbOTANoGain.Name = "rbOTANoGain"
        Me.rbOTANoGain.Size = New System.Drawing.Size(136, 16)
        Me.rbOTANoGain.TabIndex = 6
        Me.rbOTANoGain.Text = "Disabled"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.rbOTANoGain, "Disabled")
        '
        'rbPre
        '
        Me.rbPre.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbPre.Location = New System.Drawing.Point(16, 40)
        Me.rbPre.Name = "rbPre"
        Me.rbPre.Size = New System.Drawing.Size(136, 16)
        Me.rbPre.TabIndex = 3
        Me.rbPre.Text = "Pre"
        '
        'rbHybrid
        '
        Me.rbHybrid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbHybrid.Location = New System.Drawing.Point(16, 72)
        Me.rbHybrid.Name = "rbHybrid"
        Me.rbHybrid.Size = New System.Drawing.Size(136, 16)
        Me.rbHybrid.TabIndex = 5
        Me.rbHybrid.Text = "Hybrid"
        '
        'lBoostLF
        '
        Me.lBoostLF.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lBoostLF.Location = New System.Drawing.Point(16, 75)
        Me.lBoostLF.Name = "lBoostLF"
        Me.lBoostLF.Size = New System.Drawing.Size(128, 16)
        Me.lBoostLF.TabIndex = 5
        Me.lBoostLF.Text = "Limit Factor:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lBoostLF, "Limit Factor:")
        '
        'lBoostFactor
        '
        Me.lBoostFactor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lBoostFactor.Location = New System.Drawing.Point(16, 51)
        Me.lBoostFactor.Name = "lBoostFactor"
        Me.lBoostFactor.Size = New System.Drawing.Size(128, 16)
        Me.lBoostFactor.TabIndex = 4
        Me.lBoostFactor.Text = "Boost Factor:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lBoostFactor, "Boost Factor:")
        '
        'tbBoostLimit
        '
        Me.tbBoostLimit.Location = New System.Drawing.Point(144, 72)
        Me.tbBoostLimit.Name = "tbBoostLimit"
        Me.tbBoostLimit.Size = New System.Drawing.Size(56, 20)
        Me.tbBoostLimit.TabIndex = 3
        Me.tbBoostLimit.Text = ""
        Me.tbBoostLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBoost
        '
        Me.tbBoost.Location = New System.Drawing.Point(144, 48)
        Me.tbBoost.Name = "tbBoost"
        Me.tbBoost.Size = New System.Drawing.Size(56, 20)
        Me.tbBoost.TabIndex = 2
        Me.tbBoost.Text = ""
        Me.tbBoost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lBoostMode
        '
        Me.lBoostMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lBoostMode.Location = New System.Drawing.Point(16, 27)
        Me.lBoostMode.Name = "lBoostMode"
        Me.lBoostMode.Size = New System.Drawing.Size(128, 16)
        Me.lBoostMode.TabIndex = 1
        Me.lBoostMode.Text = "Compression Mode:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lBoostMode, "Compression Mode:")
        '
        'cbBoost
        '
        Me.cbBoost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBoost.ItemHeight = 13
        Me.cbBoost.Location = New System.Drawing.Point(144, 24)
        Me.cbBoost.Name = "cbBoost"
        Me.cbBoost.Size = New System.Drawing.Size(80, 21)
        Me.cbBoost.TabIndex = 0
        '
        'cbLameCBR
        '
        Me.cbLameCBR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbLameCBR.Location = New System.Drawing.Point(16, 24)
        Me.cbLameCBR.Name = "cbLameCBR"
        Me.cbLameCBR.Size = New System.Drawing.Size(208, 16)
        Me.cbLameCBR.TabIndex = 4
        Me.cbLameCBR.Text = "Constant Bitrate"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbLameCBR, "Constant Bitrate")
        '
        'cbLameError
        '
        Me.cbLameError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbLameError.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbLameError.Location = New System.Drawing.Point(16, 72)
        Me.cbLameError.Name = "cbLameError"
        Me.cbLameError.Size = New System.Drawing.Size(208, 16)
        Me.cbLameError.TabIndex = 3
        Me.cbLameError.Text = "Error Protection"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbLameError, "Error Protection")
        '
        'cbLameScale
        '
        Me.cbLameScale.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbLameScale.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbLameScale.Location = New System.Drawing.Point(16, 48)
        Me.cbLameScale.Name = "cbLameScale"
        Me.cbLameScale.Size = New System.Drawing.Size(208, 16)
        Me.cbLameScale.TabIndex = 2
        Me.cbLameScale.Text = "Scale Input"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbLameScale, "Scale Input")
        '
        'labAlt
        '
        Me.labAlt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labAlt.Location = New System.Drawing.Point(240, 28)
        Me.labAlt.Name = "labAlt"
        Me.labAlt.Size = New System.Drawing.Size(88, 16)
        Me.labAlt.TabIndex = 1
        Me.labAlt.Text = "Alt Preset:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.labAlt, "Alt Preset:")
        '
        'cbLame
        '
        Me.cbLame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLame.ItemHeight = 13
        Me.cbLame.Location = New System.Drawing.Point(328, 24)
        Me.cbLame.Name = "cbLame"
        Me.cbLame.Size = New System.Drawing.Size(96, 21)
        Me.cbLame.TabIndex = 0
        '
        'cbOGG51
        '
        Me.cbOGG51.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbOGG51.Location = New System.Drawing.Point(16, 64)
        Me.cbOGG51.Name = "cbOGG51"
        Me.cbOGG51.Size = New System.Drawing.Size(200, 16)
        Me.cbOGG51.TabIndex = 2
        Me.cbOGG51.Text = "5.1 Ogg Vorbis"
        '
        'lOggQuality
        '
        Me.lOggQuality.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lOggQuality.Location = New System.Drawing.Point(16, 28)
        Me.lOggQuality.Name = "lOggQuality"
        Me.lOggQuality.Size = New System.Drawing.Size(80, 16)
        Me.lOggQuality.TabIndex = 1
        Me.lOggQuality.Text = "Quality:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lOggQuality, "Quality:")
        '
        'cbOGG
        '
        Me.cbOGG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOGG.ItemHeight = 13
        Me.cbOGG.Location = New System.Drawing.Point(96, 24)
        Me.cbOGG.Name = "cbOGG"
        Me.cbOGG.Size = New System.Drawing.Size(88, 21)
        Me.cbOGG.TabIndex = 0
        '
        'gbGeneral
        '
        Me.gbGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbGeneral.Controls.Add(Me.bBatchMacro)
        Me.gbGeneral.Controls.Add(Me.Label10)
        Me.gbGeneral.Controls.Add(Me.cbSubtitle)
        Me.gbGeneral.Controls.Add(Me.bOpenSubtitle)
        Me.gbGeneral.Controls.Add(Me.lSubtitle)
        Me.gbGeneral.Controls.Add(Me.lLanguage)
        Me.gbGeneral.Controls.Add(Me.cbLanguage)
        Me.gbGeneral.Controls.Add(Me.lSkew)
        Me.gbGeneral.Controls.Add(Me.tbSkew)
        Me.gbGeneral.Controls.Add(Me.labBitrate)
        Me.gbGeneral.Controls.Add(Me.tbBitrate)
        Me.gbGeneral.Controls.Add(Me.bOpen)
        Me.gbGeneral.Controls.Add(Me.tbBatch)
        Me.gbGeneral.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbGeneral.Location = New System.Drawing.Point(288, 8)
        Me.gbGeneral.Name = "gbGeneral"
        Me.gbGeneral.Size = New System.Drawing.Size(456, 192)
        Me.gbGeneral.TabIndex = 38
        Me.gbGeneral.TabStop = False
        Me.gbGeneral.Text = "General"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbGeneral, "General")
        '
        'bBatchMacro
        '
        Me.bBatchMacro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bBatchMacro.Location = New System.Drawing.Point(424, 112)
        Me.bBatchMacro.Name = "bBatchMacro"
        Me.bBatchMacro.Size = New System.Drawing.Size(24, 21)
        Me.bBatchMacro.TabIndex = 45
        Me.bBatchMacro.Text = "%"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "Batch:"
        '
        'cbSubtitle
        '
        Me.cbSubtitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSubtitle.Location = New System.Drawing.Point(112, 88)
        Me.cbSubtitle.Name = "cbSubtitle"
        Me.cbSubtitle.Size = New System.Drawing.Size(304, 21)
        Me.cbSubtitle.TabIndex = 43
        '
        'bOpenSubtitle
        '
        Me.bOpenSubtitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOpenSubtitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpenSubtitle.Location = New System.Drawing.Point(424, 88)
        Me.bOpenSubtitle.Name = "bOpenSubtitle"
        Me.bOpenSubtitle.Size = New System.Drawing.Size(24, 21)
        Me.bOpenSubtitle.TabIndex = 42
        Me.bOpenSubtitle.Text = "..."
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bOpenSubtitle, "ResSubtitles")
        '
        'lSubtitle
        '
        Me.lSubtitle.Location = New System.Drawing.Point(16, 91)
        Me.lSubtitle.Name = "lSubtitle"
        Me.lSubtitle.Size = New System.Drawing.Size(96, 16)
        Me.lSubtitle.TabIndex = 40
        Me.lSubtitle.Text = "SubRip Subtitle:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lSubtitle, "SubRip Subtitle:")
        '
        'lLanguage
        '
        Me.lLanguage.Location = New System.Drawing.Point(16, 67)
        Me.lLanguage.Name = "lLanguage"
        Me.lLanguage.Size = New System.Drawing.Size(96, 16)
        Me.lLanguage.TabIndex = 38
        Me.lLanguage.Text = "Language:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lLanguage, "Language:")
        '
        'cbLanguage
        '
        Me.cbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguage.Location = New System.Drawing.Point(112, 64)
        Me.cbLanguage.MaxDropDownItems = 30
        Me.cbLanguage.Name = "cbLanguage"
        Me.cbLanguage.Size = New System.Drawing.Size(96, 21)
        Me.cbLanguage.TabIndex = 37
        '
        'lSkew
        '
        Me.lSkew.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lSkew.Location = New System.Drawing.Point(16, 43)
        Me.lSkew.Name = "lSkew"
        Me.lSkew.Size = New System.Drawing.Size(96, 16)
        Me.lSkew.TabIndex = 19
        Me.lSkew.Text = "Skew:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lSkew, "Skew:")
        '
        'tbSkew
        '
        Me.tbSkew.Location = New System.Drawing.Point(112, 40)
        Me.tbSkew.Name = "tbSkew"
        Me.tbSkew.Size = New System.Drawing.Size(48, 20)
        Me.tbSkew.TabIndex = 17
        Me.tbSkew.Text = ""
        Me.tbSkew.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbSkew, "ResAudioSkew")
        '
        'labBitrate
        '
        Me.labBitrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labBitrate.Location = New System.Drawing.Point(16, 21)
        Me.labBitrate.Name = "labBitrate"
        Me.labBitrate.Size = New System.Drawing.Size(96, 16)
        Me.labBitrate.TabIndex = 7
        Me.labBitrate.Text = "Bitrate:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.labBitrate, "Bitrate:")
        '
        'tbBitrate
        '
        Me.tbBitrate.Location = New System.Drawing.Point(112, 16)
        Me.tbBitrate.Name = "tbBitrate"
        Me.tbBitrate.Size = New System.Drawing.Size(48, 20)
        Me.tbBitrate.TabIndex = 5
        Me.tbBitrate.Text = ""
        Me.tbBitrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bOpen
        '
        Me.bOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpen.Location = New System.Drawing.Point(272, 16)
        Me.bOpen.Name = "bOpen"
        Me.bOpen.Size = New System.Drawing.Size(176, 24)
        Me.bOpen.TabIndex = 40
        Me.bOpen.Text = "Play Source File"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bOpen, "Play Source File")
        '
        'tbBatch
        '
        Me.tbBatch.AcceptsReturn = True
        Me.tbBatch.AcceptsTab = True
        Me.tbBatch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBatch.Location = New System.Drawing.Point(112, 112)
        Me.tbBatch.Multiline = True
        Me.tbBatch.Name = "tbBatch"
        Me.tbBatch.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbBatch.Size = New System.Drawing.Size(304, 64)
        Me.tbBatch.TabIndex = 0
        Me.tbBatch.Text = ""
        '
        'gbVDM
        '
        Me.gbVDM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbVDM.Controls.Add(Me.bMacroVD)
        Me.gbVDM.Controls.Add(Me.tbVD)
        Me.gbVDM.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbVDM.Location = New System.Drawing.Point(8, 448)
        Me.gbVDM.Name = "gbVDM"
        Me.gbVDM.Size = New System.Drawing.Size(736, 96)
        Me.gbVDM.TabIndex = 39
        Me.gbVDM.TabStop = False
        Me.gbVDM.Text = "VirtualDubMod"
        '
        'bMacroVD
        '
        Me.bMacroVD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bMacroVD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bMacroVD.Location = New System.Drawing.Point(648, 16)
        Me.bMacroVD.Name = "bMacroVD"
        Me.bMacroVD.Size = New System.Drawing.Size(24, 21)
        Me.bMacroVD.TabIndex = 13
        Me.bMacroVD.Text = "%"
        '
        'tbVD
        '
        Me.tbVD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVD.Location = New System.Drawing.Point(8, 16)
        Me.tbVD.Multiline = True
        Me.tbVD.Name = "tbVD"
        Me.tbVD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbVD.Size = New System.Drawing.Size(632, 72)
        Me.tbVD.TabIndex = 12
        Me.tbVD.Text = ""
        '
        'bRun
        '
        Me.bRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bRun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bRun.Location = New System.Drawing.Point(648, 168)
        Me.bRun.Name = "bRun"
        Me.bRun.Size = New System.Drawing.Size(80, 24)
        Me.bRun.TabIndex = 37
        Me.bRun.Text = "Run"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bRun, "Run")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bRun, "Executes BeSweet")
        '
        'bOK
        '
        Me.bOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(576, 552)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 41
        Me.bOK.Text = "OK"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'bCancel
        '
        Me.bCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(664, 552)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 42
        Me.bCancel.Text = "Cancel"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bMacroBS
        '
        Me.bMacroBS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bMacroBS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bMacroBS.Location = New System.Drawing.Point(648, 200)
        Me.bMacroBS.Name = "bMacroBS"
        Me.bMacroBS.Size = New System.Drawing.Size(24, 21)
        Me.bMacroBS.TabIndex = 14
        Me.bMacroBS.Text = "%"
        '
        'tbBS
        '
        Me.tbBS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBS.Location = New System.Drawing.Point(8, 168)
        Me.tbBS.Multiline = True
        Me.tbBS.Name = "tbBS"
        Me.tbBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbBS.Size = New System.Drawing.Size(632, 56)
        Me.tbBS.TabIndex = 0
        Me.tbBS.Text = ""
        '
        'gbcBeSweet
        '
        Me.gbcBeSweet.ActivePage = Me.pOta
        Me.gbcBeSweet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbcBeSweet.Controls.Add(Me.pOta)
        Me.gbcBeSweet.Controls.Add(Me.pAzid)
        Me.gbcBeSweet.Controls.Add(Me.pOgg)
        Me.gbcBeSweet.Controls.Add(Me.pLame)
        Me.gbcBeSweet.Controls.Add(Me.pBsn)
        Me.gbcBeSweet.Controls.Add(Me.pBoost)
        Me.gbcBeSweet.Controls.Add(Me.pCore)
        Me.gbcBeSweet.Controls.Add(Me.pShibatch)
        Me.gbcBeSweet.Location = New System.Drawing.Point(88, 13)
        Me.gbcBeSweet.Name = "gbcBeSweet"
        Me.gbcBeSweet.Size = New System.Drawing.Size(640, 147)
        Me.gbcBeSweet.TabIndex = 35
        '
        'pOta
        '
        Me.pOta.Controls.Add(Me.pNET11Bug)
        Me.pOta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pOta.GroupBoxContainer = Me.gbcBeSweet
        Me.pOta.Location = New System.Drawing.Point(0, 0)
        Me.pOta.Name = "pOta"
        Me.pOta.Size = New System.Drawing.Size(640, 147)
        Me.pOta.TabIndex = 3
        Me.pOta.TabStop = False
        Me.pOta.Text = "ota"
        Me.pOta.Visible = False
        '
        'pAzid
        '
        Me.pAzid.Controls.Add(Me.l_LFE)
        Me.pAzid.Controls.Add(Me.tbAzidLFE)
        Me.pAzid.Controls.Add(Me.lbStereo)
        Me.pAzid.Controls.Add(Me.cbStereo)
        Me.pAzid.Controls.Add(Me.cbxAzidReduction)
        Me.pAzid.Controls.Add(Me.cbAzidAutoGain)
        Me.pAzid.Controls.Add(Me.tbAzidGain)
        Me.pAzid.Controls.Add(Me.labAzidGain)
        Me.pAzid.Controls.Add(Me.labAzidDC)
        Me.pAzid.Controls.Add(Me.cbAzidDynamic)
        Me.pAzid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pAzid.GroupBoxContainer = Me.gbcBeSweet
        Me.pAzid.Location = New System.Drawing.Point(0, 0)
        Me.pAzid.Name = "pAzid"
        Me.pAzid.Size = New System.Drawing.Size(640, 147)
        Me.pAzid.TabIndex = 1
        Me.pAzid.TabStop = False
        Me.pAzid.Text = "azid"
        Me.pAzid.Visible = False
        '
        'pOgg
        '
        Me.pOgg.Controls.Add(Me.cbOGG)
        Me.pOgg.Controls.Add(Me.cbOGG51)
        Me.pOgg.Controls.Add(Me.lOggQuality)
        Me.pOgg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pOgg.GroupBoxContainer = Me.gbcBeSweet
        Me.pOgg.Location = New System.Drawing.Point(0, 0)
        Me.pOgg.Name = "pOgg"
        Me.pOgg.Size = New System.Drawing.Size(640, 147)
        Me.pOgg.TabIndex = 6
        Me.pOgg.TabStop = False
        Me.pOgg.Text = "ogg"
        Me.pOgg.Visible = False
        '
        'pLame
        '
        Me.pLame.Controls.Add(Me.cbLameCBR)
        Me.pLame.Controls.Add(Me.labAlt)
        Me.pLame.Controls.Add(Me.cbLame)
        Me.pLame.Controls.Add(Me.cbLameError)
        Me.pLame.Controls.Add(Me.cbLameScale)
        Me.pLame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pLame.GroupBoxContainer = Me.gbcBeSweet
        Me.pLame.Location = New System.Drawing.Point(0, 0)
        Me.pLame.Name = "pLame"
        Me.pLame.Size = New System.Drawing.Size(640, 147)
        Me.pLame.TabIndex = 5
        Me.pLame.TabStop = False
        Me.pLame.Text = "lame"
        Me.pLame.Visible = False
        '
        'pBsn
        '
        Me.pBsn.Controls.Add(Me.Label9)
        Me.pBsn.Controls.Add(Me.cbBsnBitrate)
        Me.pBsn.Controls.Add(Me.Label8)
        Me.pBsn.Controls.Add(Me.Label7)
        Me.pBsn.Controls.Add(Me.Label6)
        Me.pBsn.Controls.Add(Me.cbBsnHintForStreaming)
        Me.pBsn.Controls.Add(Me.cbBsnExportAAC)
        Me.pBsn.Controls.Add(Me.cbBsnMuxIntoVideo)
        Me.pBsn.Controls.Add(Me.Label5)
        Me.pBsn.Controls.Add(Me.cbBsnUsePNS)
        Me.pBsn.Controls.Add(Me.Label4)
        Me.pBsn.Controls.Add(Me.cbBsnDownmix)
        Me.pBsn.Controls.Add(Me.Label3)
        Me.pBsn.Controls.Add(Me.cbBsnAacProfile)
        Me.pBsn.Controls.Add(Me.Label2)
        Me.pBsn.Controls.Add(Me.cbBsnCodecQuality)
        Me.pBsn.Controls.Add(Me.Label1)
        Me.pBsn.Controls.Add(Me.cbBsnVbr)
        Me.pBsn.Controls.Add(Me.cbBsnBackup)
        Me.pBsn.Controls.Add(Me.cbBsnConfig)
        Me.pBsn.Controls.Add(Me.cbBsnChannel)
        Me.pBsn.Controls.Add(Me.lBsnChannel)
        Me.pBsn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBsn.GroupBoxContainer = Me.gbcBeSweet
        Me.pBsn.Location = New System.Drawing.Point(0, 0)
        Me.pBsn.Name = "pBsn"
        Me.pBsn.Size = New System.Drawing.Size(640, 147)
        Me.pBsn.TabIndex = 7
        Me.pBsn.TabStop = False
        Me.pBsn.Text = "bsn"
        Me.pBsn.Visible = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(264, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Constant Bitrate:"
        '
        'cbBsnBitrate
        '
        Me.cbBsnBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnBitrate.Location = New System.Drawing.Point(368, 88)
        Me.cbBsnBitrate.Name = "cbBsnBitrate"
        Me.cbBsnBitrate.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnBitrate.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(264, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 16)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Hint For Streaming:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(264, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Export AAC:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(264, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Mux Into Video:"
        '
        'cbBsnHintForStreaming
        '
        Me.cbBsnHintForStreaming.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnHintForStreaming.Location = New System.Drawing.Point(368, 64)
        Me.cbBsnHintForStreaming.Name = "cbBsnHintForStreaming"
        Me.cbBsnHintForStreaming.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnHintForStreaming.TabIndex = 16
        '
        'cbBsnExportAAC
        '
        Me.cbBsnExportAAC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnExportAAC.Location = New System.Drawing.Point(368, 112)
        Me.cbBsnExportAAC.Name = "cbBsnExportAAC"
        Me.cbBsnExportAAC.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnExportAAC.TabIndex = 15
        '
        'cbBsnMuxIntoVideo
        '
        Me.cbBsnMuxIntoVideo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnMuxIntoVideo.Location = New System.Drawing.Point(368, 40)
        Me.cbBsnMuxIntoVideo.Name = "cbBsnMuxIntoVideo"
        Me.cbBsnMuxIntoVideo.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnMuxIntoVideo.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(264, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Use PNS:"
        '
        'cbBsnUsePNS
        '
        Me.cbBsnUsePNS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnUsePNS.Location = New System.Drawing.Point(368, 16)
        Me.cbBsnUsePNS.Name = "cbBsnUsePNS"
        Me.cbBsnUsePNS.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnUsePNS.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Downmix:"
        '
        'cbBsnDownmix
        '
        Me.cbBsnDownmix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnDownmix.Location = New System.Drawing.Point(104, 112)
        Me.cbBsnDownmix.Name = "cbBsnDownmix"
        Me.cbBsnDownmix.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnDownmix.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "AAC Profile:"
        '
        'cbBsnAacProfile
        '
        Me.cbBsnAacProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnAacProfile.Location = New System.Drawing.Point(104, 88)
        Me.cbBsnAacProfile.Name = "cbBsnAacProfile"
        Me.cbBsnAacProfile.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnAacProfile.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Codec Quality:"
        '
        'cbBsnCodecQuality
        '
        Me.cbBsnCodecQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnCodecQuality.Location = New System.Drawing.Point(104, 64)
        Me.cbBsnCodecQuality.Name = "cbBsnCodecQuality"
        Me.cbBsnCodecQuality.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnCodecQuality.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "VBR Profile:"
        '
        'cbBsnVbr
        '
        Me.cbBsnVbr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnVbr.Location = New System.Drawing.Point(104, 40)
        Me.cbBsnVbr.MaxDropDownItems = 20
        Me.cbBsnVbr.Name = "cbBsnVbr"
        Me.cbBsnVbr.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnVbr.TabIndex = 4
        '
        'cbBsnBackup
        '
        Me.cbBsnBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbBsnBackup.Location = New System.Drawing.Point(528, 40)
        Me.cbBsnBackup.Name = "cbBsnBackup"
        Me.cbBsnBackup.Size = New System.Drawing.Size(104, 16)
        Me.cbBsnBackup.TabIndex = 3
        Me.cbBsnBackup.Text = "Backup"
        '
        'cbBsnConfig
        '
        Me.cbBsnConfig.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbBsnConfig.Location = New System.Drawing.Point(528, 16)
        Me.cbBsnConfig.Name = "cbBsnConfig"
        Me.cbBsnConfig.Size = New System.Drawing.Size(104, 16)
        Me.cbBsnConfig.TabIndex = 2
        Me.cbBsnConfig.Text = "Config"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbBsnConfig, "Config")
        '
        'cbBsnChannel
        '
        Me.cbBsnChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBsnChannel.Location = New System.Drawing.Point(104, 16)
        Me.cbBsnChannel.Name = "cbBsnChannel"
        Me.cbBsnChannel.Size = New System.Drawing.Size(144, 21)
        Me.cbBsnChannel.TabIndex = 1
        '
        'lBsnChannel
        '
        Me.lBsnChannel.Location = New System.Drawing.Point(16, 19)
        Me.lBsnChannel.Name = "lBsnChannel"
        Me.lBsnChannel.Size = New System.Drawing.Size(64, 16)
        Me.lBsnChannel.TabIndex = 0
        Me.lBsnChannel.Text = "Channel:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lBsnChannel, "Channel:")
        '
        'pBoost
        '
        Me.pBoost.Controls.Add(Me.tbBoostLimit)
        Me.pBoost.Controls.Add(Me.tbBoost)
        Me.pBoost.Controls.Add(Me.cbBoost)
        Me.pBoost.Controls.Add(Me.lBoostMode)
        Me.pBoost.Controls.Add(Me.lBoostLF)
        Me.pBoost.Controls.Add(Me.lBoostFactor)
        Me.pBoost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBoost.GroupBoxContainer = Me.gbcBeSweet
        Me.pBoost.Location = New System.Drawing.Point(0, 0)
        Me.pBoost.Name = "pBoost"
        Me.pBoost.Size = New System.Drawing.Size(640, 147)
        Me.pBoost.TabIndex = 4
        Me.pBoost.TabStop = False
        Me.pBoost.Text = "boost"
        Me.pBoost.Visible = False
        '
        'pCore
        '
        Me.pCore.Controls.Add(Me.cbLogfile)
        Me.pCore.Controls.Add(Me.cbAudiostream)
        Me.pCore.Controls.Add(Me.cbx2ch)
        Me.pCore.Controls.Add(Me.ll_BeSweet)
        Me.pCore.Controls.Add(Me.lSubstream)
        Me.pCore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pCore.GroupBoxContainer = Me.gbcBeSweet
        Me.pCore.Location = New System.Drawing.Point(0, 0)
        Me.pCore.Name = "pCore"
        Me.pCore.Size = New System.Drawing.Size(640, 147)
        Me.pCore.TabIndex = 0
        Me.pCore.TabStop = False
        Me.pCore.Text = "core"
        Me.pCore.Visible = False
        '
        'pShibatch
        '
        Me.pShibatch.Controls.Add(Me.lShibatchRate)
        Me.pShibatch.Controls.Add(Me.cbShibatchRate)
        Me.pShibatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pShibatch.GroupBoxContainer = Me.gbcBeSweet
        Me.pShibatch.Location = New System.Drawing.Point(0, 0)
        Me.pShibatch.Name = "pShibatch"
        Me.pShibatch.Size = New System.Drawing.Size(640, 147)
        Me.pShibatch.TabIndex = 2
        Me.pShibatch.TabStop = False
        Me.pShibatch.Text = "shibatch"
        Me.pShibatch.Visible = False
        '
        'lShibatchRate
        '
        Me.lShibatchRate.Location = New System.Drawing.Point(16, 27)
        Me.lShibatchRate.Name = "lShibatchRate"
        Me.lShibatchRate.Size = New System.Drawing.Size(64, 16)
        Me.lShibatchRate.TabIndex = 3
        Me.lShibatchRate.Text = "Rate:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lShibatchRate, "Rate:")
        '
        'cbShibatchRate
        '
        Me.cbShibatchRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShibatchRate.Location = New System.Drawing.Point(88, 24)
        Me.cbShibatchRate.Name = "cbShibatchRate"
        Me.cbShibatchRate.Size = New System.Drawing.Size(88, 21)
        Me.cbShibatchRate.TabIndex = 2
        '
        'lbBeSweet
        '
        Me.lbBeSweet.Location = New System.Drawing.Point(8, 22)
        Me.lbBeSweet.Name = "lbBeSweet"
        Me.lbBeSweet.Size = New System.Drawing.Size(72, 134)
        Me.lbBeSweet.TabIndex = 36
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.gbcBeSweet)
        Me.GroupBox1.Controls.Add(Me.lbBeSweet)
        Me.GroupBox1.Controls.Add(Me.tbBS)
        Me.GroupBox1.Controls.Add(Me.bRun)
        Me.GroupBox1.Controls.Add(Me.bMacroBS)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(736, 232)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BeSweet"
        '
        'pNET11Bug
        '
        Me.pNET11Bug.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pNET11Bug.Controls.Add(Me.gbGain)
        Me.pNET11Bug.Controls.Add(Me.gbDelay)
        Me.pNET11Bug.Location = New System.Drawing.Point(8, 16)
        Me.pNET11Bug.Name = "pNET11Bug"
        Me.pNET11Bug.Size = New System.Drawing.Size(360, 120)
        Me.pNET11Bug.TabIndex = 9
        '
        'AudioForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(754, 584)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbVDM)
        Me.Controls.Add(Me.gbGeneral)
        Me.Controls.Add(Me.gbProfiles)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.bOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AudioForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.gbProfiles.ResumeLayout(False)
        Me.gbDelay.ResumeLayout(False)
        Me.gbGain.ResumeLayout(False)
        Me.gbGeneral.ResumeLayout(False)
        Me.gbVDM.ResumeLayout(False)
        Me.gbcBeSweet.ResumeLayout(False)
        Me.pOta.ResumeLayout(False)
        Me.pAzid.ResumeLayout(False)
        Me.pOgg.ResumeLayout(False)
        Me.pLame.ResumeLayout(False)
        Me.pBsn.ResumeLayout(False)
        Me.pBoost.ResumeLayout(False)
        Me.pCore.ResumeLayout(False)
        Me.pShibatch.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pNET11Bug.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
