Partial Class OptionsMuxing
    Inherits DVX.SettingsBase

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbMkvmerge = New System.Windows.Forms.GroupBox
        Me.cbMkvmergeEnabled = New System.Windows.Forms.CheckBox
        Me.lTitle = New System.Windows.Forms.Label
        Me.tbTitle = New System.Windows.Forms.TextBox
        Me.bMacro = New System.Windows.Forms.Button
        Me.cbHeAAC = New System.Windows.Forms.CheckBox
        Me.gbAspectRatio = New System.Windows.Forms.GroupBox
        Me.rbARNone = New System.Windows.Forms.RadioButton
        Me.rbDesiredAR = New System.Windows.Forms.RadioButton
        Me.rbDesiredARIfNoResize = New System.Windows.Forms.RadioButton
        Me.rbARCustom = New System.Windows.Forms.RadioButton
        Me.tbARCustomValue = New System.Windows.Forms.TextBox
        Me.gbMP4 = New System.Windows.Forms.GroupBox
        Me.cbMux3ivxMP4 = New System.Windows.Forms.CheckBox
        Me.ControlFieldBindingProvider1 = New DVX.ControlFieldBindingProvider
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.gbMkvmerge.SuspendLayout()
        Me.gbAspectRatio.SuspendLayout()
        Me.gbMP4.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMkvmerge
        '
        Me.gbMkvmerge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMkvmerge.Controls.Add(Me.cbMkvmergeEnabled)
        Me.gbMkvmerge.Controls.Add(Me.lTitle)
        Me.gbMkvmerge.Controls.Add(Me.tbTitle)
        Me.gbMkvmerge.Controls.Add(Me.bMacro)
        Me.gbMkvmerge.Controls.Add(Me.cbHeAAC)
        Me.gbMkvmerge.Controls.Add(Me.gbAspectRatio)
        Me.gbMkvmerge.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMkvmerge.Location = New System.Drawing.Point(8, 8)
        Me.gbMkvmerge.Name = "gbMkvmerge"
        Me.gbMkvmerge.Size = New System.Drawing.Size(328, 232)
        Me.gbMkvmerge.TabIndex = 0
        Me.gbMkvmerge.TabStop = False
        Me.gbMkvmerge.Text = "mkvmerge"
        '
        'cbMkvmergeEnabled
        '
        Me.cbMkvmergeEnabled.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMkvmergeEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbMkvmergeEnabled.Location = New System.Drawing.Point(8, 20)
        Me.cbMkvmergeEnabled.Name = "cbMkvmergeEnabled"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbMkvmergeEnabled, "MkvmergeEnabled")
        Me.cbMkvmergeEnabled.Size = New System.Drawing.Size(312, 16)
        Me.cbMkvmergeEnabled.TabIndex = 0
        Me.cbMkvmergeEnabled.Text = "Mux into MKV with mkvmerge"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbMkvmergeEnabled, "Mux into MKV with mkvmerge")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbMkvmergeEnabled, "Encodes an AVI first and muxes it with the audio files and the selected subtitles into a MKV file.")
        '
        'lTitle
        '
        Me.lTitle.Location = New System.Drawing.Point(8, 46)
        Me.lTitle.Name = "lTitle"
        Me.lTitle.Size = New System.Drawing.Size(64, 16)
        Me.lTitle.TabIndex = 1
        Me.lTitle.Text = "Title:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lTitle, "Title:")
        '
        'tbTitle
        '
        Me.tbTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTitle.Location = New System.Drawing.Point(72, 44)
        Me.tbTitle.Name = "tbTitle"
        Me.ControlFieldBindingProvider1.SetSetting(Me.tbTitle, "MkvmergeTitle")
        Me.tbTitle.Size = New System.Drawing.Size(216, 20)
        Me.tbTitle.TabIndex = 2
        Me.tbTitle.Text = ""
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbTitle, "Macros like %target_name% are solved when muxing.")
        '
        'bMacro
        '
        Me.bMacro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bMacro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bMacro.Location = New System.Drawing.Point(296, 43)
        Me.bMacro.Name = "bMacro"
        Me.bMacro.Size = New System.Drawing.Size(24, 21)
        Me.bMacro.TabIndex = 3
        Me.bMacro.Text = "%"
        '
        'cbHeAAC
        '
        Me.cbHeAAC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbHeAAC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbHeAAC.Location = New System.Drawing.Point(8, 72)
        Me.cbHeAAC.Name = "cbHeAAC"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbHeAAC, "MkvmergeHeAAC")
        Me.cbHeAAC.Size = New System.Drawing.Size(312, 16)
        Me.cbHeAAC.TabIndex = 4
        Me.cbHeAAC.Text = "AAC audio is HE-AAC (SBR)"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbHeAAC, "AAC audio is HE-AAC (SBR)")
        '
        'gbAspectRatio
        '
        Me.gbAspectRatio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAspectRatio.Controls.Add(Me.rbARNone)
        Me.gbAspectRatio.Controls.Add(Me.rbDesiredAR)
        Me.gbAspectRatio.Controls.Add(Me.rbDesiredARIfNoResize)
        Me.gbAspectRatio.Controls.Add(Me.rbARCustom)
        Me.gbAspectRatio.Controls.Add(Me.tbARCustomValue)
        Me.gbAspectRatio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAspectRatio.Location = New System.Drawing.Point(8, 96)
        Me.gbAspectRatio.Name = "gbAspectRatio"
        Me.gbAspectRatio.Size = New System.Drawing.Size(312, 124)
        Me.gbAspectRatio.TabIndex = 5
        Me.gbAspectRatio.TabStop = False
        Me.gbAspectRatio.Text = "Aspect Ratio"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbAspectRatio, "Aspect Ratio")
        '
        'rbARNone
        '
        Me.rbARNone.Checked = True
        Me.rbARNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbARNone.Location = New System.Drawing.Point(8, 20)
        Me.rbARNone.Name = "rbARNone"
        Me.rbARNone.Size = New System.Drawing.Size(296, 16)
        Me.rbARNone.TabIndex = 0
        Me.rbARNone.Text = "Don't set the aspect ratio"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbARNone, "Don't set the aspect ratio")
        '
        'rbDesiredAR
        '
        Me.rbDesiredAR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDesiredAR.Location = New System.Drawing.Point(8, 44)
        Me.rbDesiredAR.Name = "rbDesiredAR"
        Me.ControlFieldBindingProvider1.SetSetting(Me.rbDesiredAR, "MkvmergeDesiredAR")
        Me.rbDesiredAR.Size = New System.Drawing.Size(296, 16)
        Me.rbDesiredAR.TabIndex = 1
        Me.rbDesiredAR.Text = "Desired aspect ratio"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbDesiredAR, "Desired aspect ratio")
        '
        'rbDesiredARIfNoResize
        '
        Me.rbDesiredARIfNoResize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDesiredARIfNoResize.Location = New System.Drawing.Point(8, 68)
        Me.rbDesiredARIfNoResize.Name = "rbDesiredARIfNoResize"
        Me.ControlFieldBindingProvider1.SetSetting(Me.rbDesiredARIfNoResize, "MkvmergeDesiredARIfNoResize")
        Me.rbDesiredARIfNoResize.Size = New System.Drawing.Size(296, 16)
        Me.rbDesiredARIfNoResize.TabIndex = 2
        Me.rbDesiredARIfNoResize.Text = "Desired aspect ratio if the script doesn't resize"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbDesiredARIfNoResize, "Desired aspect ratio if the script doesn't resize")
        '
        'rbARCustom
        '
        Me.rbARCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbARCustom.Location = New System.Drawing.Point(8, 94)
        Me.rbARCustom.Name = "rbARCustom"
        Me.ControlFieldBindingProvider1.SetSetting(Me.rbARCustom, "MkvmergeARCustom")
        Me.rbARCustom.Size = New System.Drawing.Size(96, 16)
        Me.rbARCustom.TabIndex = 3
        Me.rbARCustom.Text = "Custom:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbARCustom, "Custom:")
        '
        'tbARCustomValue
        '
        Me.tbARCustomValue.Location = New System.Drawing.Point(104, 92)
        Me.tbARCustomValue.Name = "tbARCustomValue"
        Me.ControlFieldBindingProvider1.SetSetting(Me.tbARCustomValue, "MkvmergeARCustomValue")
        Me.tbARCustomValue.Size = New System.Drawing.Size(96, 20)
        Me.tbARCustomValue.TabIndex = 4
        Me.tbARCustomValue.Text = ""
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbARCustomValue, "Ratio as mkvmerge takes it, e.g. 1.78 or 16/9")
        '
        'gbMP4
        '
        Me.gbMP4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMP4.Controls.Add(Me.cbMux3ivxMP4)
        Me.gbMP4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMP4.Location = New System.Drawing.Point(8, 248)
        Me.gbMP4.Name = "gbMP4"
        Me.gbMP4.Size = New System.Drawing.Size(328, 48)
        Me.gbMP4.TabIndex = 1
        Me.gbMP4.TabStop = False
        Me.gbMP4.Text = "MP4"
        '
        'cbMux3ivxMP4
        '
        Me.cbMux3ivxMP4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMux3ivxMP4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbMux3ivxMP4.Location = New System.Drawing.Point(8, 20)
        Me.cbMux3ivxMP4.Name = "cbMux3ivxMP4"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbMux3ivxMP4, "Mux3ivxMP4")
        Me.cbMux3ivxMP4.Size = New System.Drawing.Size(312, 16)
        Me.cbMux3ivxMP4.TabIndex = 0
        Me.cbMux3ivxMP4.Text = "Mux into MP4 with 3ivx"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbMux3ivxMP4, "Mux into MP4 with 3ivx")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbMux3ivxMP4, "Encodes an AVI first and muxes it with the audio files into a MP4 file.")
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVX.DVXProject)
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        '
        'OptionsMuxing
        '
        Me.Controls.Add(Me.gbMkvmerge)
        Me.Controls.Add(Me.gbMP4)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsMuxing"
        Me.Size = New System.Drawing.Size(344, 304)
        Me.gbMkvmerge.ResumeLayout(False)
        Me.gbAspectRatio.ResumeLayout(False)
        Me.gbMP4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMkvmerge As System.Windows.Forms.GroupBox
    Friend WithEvents cbMkvmergeEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lTitle As System.Windows.Forms.Label
    Friend WithEvents tbTitle As System.Windows.Forms.TextBox
    Friend WithEvents bMacro As System.Windows.Forms.Button
    Friend WithEvents cbHeAAC As System.Windows.Forms.CheckBox
    Friend WithEvents gbAspectRatio As System.Windows.Forms.GroupBox
    Friend WithEvents rbARNone As System.Windows.Forms.RadioButton
    Friend WithEvents rbDesiredAR As System.Windows.Forms.RadioButton
    Friend WithEvents rbDesiredARIfNoResize As System.Windows.Forms.RadioButton
    Friend WithEvents rbARCustom As System.Windows.Forms.RadioButton
    Friend WithEvents tbARCustomValue As System.Windows.Forms.TextBox
    Friend WithEvents gbMP4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbMux3ivxMP4 As System.Windows.Forms.CheckBox
    Public WithEvents ControlFieldBindingProvider1 As DVX.ControlFieldBindingProvider
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
End Class
