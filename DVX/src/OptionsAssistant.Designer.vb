<System.ComponentModel.ToolboxItem(False)> _
Partial Class OptionsAssistant
    Inherits SettingsBase

#Region "Component Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ControlFieldBindingProvider1 = New ControlFieldBindingProvider()
        Me.cbCompTestMin = New System.Windows.Forms.ComboBox()
        Me.cbCompTestMax = New System.Windows.Forms.ComboBox()
        Me.cbResolutionMin = New System.Windows.Forms.ComboBox()
        Me.cbResolutionMax = New System.Windows.Forms.ComboBox()
        Me.cbBitrateMax = New System.Windows.Forms.ComboBox()
        Me.cbBitrateMin = New System.Windows.Forms.ComboBox()
        Me.cbARErrorMax = New System.Windows.Forms.ComboBox()
        Me.cbARErrorMin = New System.Windows.Forms.ComboBox()
        Me.gbCompTest = New System.Windows.Forms.GroupBox()
        Me.lCompTestMax = New System.Windows.Forms.Label()
        Me.lCompTestMin = New System.Windows.Forms.Label()
        Me.gbResolution = New System.Windows.Forms.GroupBox()
        Me.lResolutionMax = New System.Windows.Forms.Label()
        Me.lResolutionMin = New System.Windows.Forms.Label()
        Me.gbBitrate = New System.Windows.Forms.GroupBox()
        Me.lBitrateMax = New System.Windows.Forms.Label()
        Me.lBitrateMin = New System.Windows.Forms.Label()
        Me.gbARError = New System.Windows.Forms.GroupBox()
        Me.lARErrorMax = New System.Windows.Forms.Label()
        Me.lARErrorMin = New System.Windows.Forms.Label()
        Me.ControlTranslationProvider1 = New ControlTranslationProvider()
        Me.gbCompTest.SuspendLayout()
        Me.gbResolution.SuspendLayout()
        Me.gbBitrate.SuspendLayout()
        Me.gbARError.SuspendLayout()
        Me.SuspendLayout()
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVXProject)
        '
        'cbCompTestMin
        '
        Me.cbCompTestMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCompTestMin.Location = New System.Drawing.Point(104, 24)
        Me.cbCompTestMin.Name = "cbCompTestMin"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCompTestMin, "AssistantCompTestMin")
        Me.cbCompTestMin.Size = New System.Drawing.Size(72, 21)
        Me.cbCompTestMin.TabIndex = 1
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbCompTestMin, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbCompTestMin, "ResAssistantCompTest")
        '
        'cbCompTestMax
        '
        Me.cbCompTestMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCompTestMax.Location = New System.Drawing.Point(296, 24)
        Me.cbCompTestMax.Name = "cbCompTestMax"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCompTestMax, "AssistantCompTestMax")
        Me.cbCompTestMax.Size = New System.Drawing.Size(72, 21)
        Me.cbCompTestMax.TabIndex = 4
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbCompTestMax, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbCompTestMax, "")
        '
        'cbResolutionMin
        '
        Me.cbResolutionMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResolutionMin.Location = New System.Drawing.Point(104, 24)
        Me.cbResolutionMin.Name = "cbResolutionMin"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbResolutionMin, "AssistantResolutionMin")
        Me.cbResolutionMin.Size = New System.Drawing.Size(72, 21)
        Me.cbResolutionMin.TabIndex = 2
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbResolutionMin, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbResolutionMin, "")
        '
        'cbResolutionMax
        '
        Me.cbResolutionMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResolutionMax.Location = New System.Drawing.Point(296, 24)
        Me.cbResolutionMax.Name = "cbResolutionMax"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbResolutionMax, "AssistantResolutionMax")
        Me.cbResolutionMax.Size = New System.Drawing.Size(72, 21)
        Me.cbResolutionMax.TabIndex = 3
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbResolutionMax, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbResolutionMax, "")
        '
        'cbBitrateMax
        '
        Me.cbBitrateMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBitrateMax.Location = New System.Drawing.Point(296, 24)
        Me.cbBitrateMax.Name = "cbBitrateMax"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbBitrateMax, "AssistantBitrateMax")
        Me.cbBitrateMax.Size = New System.Drawing.Size(72, 21)
        Me.cbBitrateMax.TabIndex = 7
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbBitrateMax, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbBitrateMax, "")
        '
        'cbBitrateMin
        '
        Me.cbBitrateMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBitrateMin.Location = New System.Drawing.Point(104, 24)
        Me.cbBitrateMin.Name = "cbBitrateMin"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbBitrateMin, "AssistantBitrateMin")
        Me.cbBitrateMin.Size = New System.Drawing.Size(72, 21)
        Me.cbBitrateMin.TabIndex = 6
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbBitrateMin, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbBitrateMin, "")
        '
        'cbARErrorMax
        '
        Me.cbARErrorMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbARErrorMax.Location = New System.Drawing.Point(296, 24)
        Me.cbARErrorMax.Name = "cbARErrorMax"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbARErrorMax, "AssistantARErrorMax")
        Me.cbARErrorMax.Size = New System.Drawing.Size(72, 21)
        Me.cbARErrorMax.TabIndex = 4
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbARErrorMax, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbARErrorMax, "")
        '
        'cbARErrorMin
        '
        Me.cbARErrorMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbARErrorMin.Location = New System.Drawing.Point(104, 24)
        Me.cbARErrorMin.Name = "cbARErrorMin"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbARErrorMin, "AssistantARErrorMin")
        Me.cbARErrorMin.Size = New System.Drawing.Size(72, 21)
        Me.cbARErrorMin.TabIndex = 1
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbARErrorMin, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbARErrorMin, "ResAssistantCompTest")
        '
        'gbCompTest
        '
        Me.gbCompTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCompTest.Controls.Add(Me.cbCompTestMax)
        Me.gbCompTest.Controls.Add(Me.lCompTestMax)
        Me.gbCompTest.Controls.Add(Me.lCompTestMin)
        Me.gbCompTest.Controls.Add(Me.cbCompTestMin)
        Me.gbCompTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbCompTest.Location = New System.Drawing.Point(8, 224)
        Me.gbCompTest.Name = "gbCompTest"
        Me.gbCompTest.Size = New System.Drawing.Size(432, 64)
        Me.gbCompTest.TabIndex = 2
        Me.gbCompTest.TabStop = False
        Me.gbCompTest.Text = "Compressibility Check Percent Value"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbCompTest, "Compressibility Check Percent Value")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.gbCompTest, "")
        '
        'lCompTestMax
        '
        Me.lCompTestMax.Location = New System.Drawing.Point(216, 28)
        Me.lCompTestMax.Name = "lCompTestMax"
        Me.lCompTestMax.Size = New System.Drawing.Size(72, 16)
        Me.lCompTestMax.TabIndex = 3
        Me.lCompTestMax.Text = "Maximal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lCompTestMax, "Maximal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lCompTestMax, "")
        '
        'lCompTestMin
        '
        Me.lCompTestMin.Location = New System.Drawing.Point(32, 28)
        Me.lCompTestMin.Name = "lCompTestMin"
        Me.lCompTestMin.Size = New System.Drawing.Size(64, 16)
        Me.lCompTestMin.TabIndex = 2
        Me.lCompTestMin.Text = "Minimal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lCompTestMin, "Minimal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lCompTestMin, "")
        '
        'gbResolution
        '
        Me.gbResolution.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbResolution.Controls.Add(Me.cbResolutionMax)
        Me.gbResolution.Controls.Add(Me.cbResolutionMin)
        Me.gbResolution.Controls.Add(Me.lResolutionMax)
        Me.gbResolution.Controls.Add(Me.lResolutionMin)
        Me.gbResolution.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbResolution.Location = New System.Drawing.Point(8, 80)
        Me.gbResolution.Name = "gbResolution"
        Me.gbResolution.Size = New System.Drawing.Size(432, 64)
        Me.gbResolution.TabIndex = 3
        Me.gbResolution.TabStop = False
        Me.gbResolution.Text = "Resolution"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbResolution, "Resolution")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.gbResolution, "")
        '
        'lResolutionMax
        '
        Me.lResolutionMax.Location = New System.Drawing.Point(216, 28)
        Me.lResolutionMax.Name = "lResolutionMax"
        Me.lResolutionMax.Size = New System.Drawing.Size(72, 16)
        Me.lResolutionMax.TabIndex = 1
        Me.lResolutionMax.Text = "Maximal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lResolutionMax, "Maximal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lResolutionMax, "")
        '
        'lResolutionMin
        '
        Me.lResolutionMin.Location = New System.Drawing.Point(32, 28)
        Me.lResolutionMin.Name = "lResolutionMin"
        Me.lResolutionMin.Size = New System.Drawing.Size(64, 16)
        Me.lResolutionMin.TabIndex = 0
        Me.lResolutionMin.Text = "Minimal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lResolutionMin, "Minimal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lResolutionMin, "")
        '
        'gbBitrate
        '
        Me.gbBitrate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBitrate.Controls.Add(Me.cbBitrateMax)
        Me.gbBitrate.Controls.Add(Me.cbBitrateMin)
        Me.gbBitrate.Controls.Add(Me.lBitrateMax)
        Me.gbBitrate.Controls.Add(Me.lBitrateMin)
        Me.gbBitrate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbBitrate.Location = New System.Drawing.Point(8, 8)
        Me.gbBitrate.Name = "gbBitrate"
        Me.gbBitrate.Size = New System.Drawing.Size(432, 64)
        Me.gbBitrate.TabIndex = 4
        Me.gbBitrate.TabStop = False
        Me.gbBitrate.Text = "Bitrate"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbBitrate, "Bitrate")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.gbBitrate, "")
        '
        'lBitrateMax
        '
        Me.lBitrateMax.Location = New System.Drawing.Point(216, 28)
        Me.lBitrateMax.Name = "lBitrateMax"
        Me.lBitrateMax.Size = New System.Drawing.Size(72, 16)
        Me.lBitrateMax.TabIndex = 5
        Me.lBitrateMax.Text = "Maximal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lBitrateMax, "Maximal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lBitrateMax, "")
        '
        'lBitrateMin
        '
        Me.lBitrateMin.Location = New System.Drawing.Point(32, 28)
        Me.lBitrateMin.Name = "lBitrateMin"
        Me.lBitrateMin.Size = New System.Drawing.Size(64, 16)
        Me.lBitrateMin.TabIndex = 4
        Me.lBitrateMin.Text = "Minimal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lBitrateMin, "Minimal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lBitrateMin, "")
        '
        'gbARError
        '
        Me.gbARError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbARError.Controls.Add(Me.cbARErrorMax)
        Me.gbARError.Controls.Add(Me.lARErrorMax)
        Me.gbARError.Controls.Add(Me.lARErrorMin)
        Me.gbARError.Controls.Add(Me.cbARErrorMin)
        Me.gbARError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbARError.Location = New System.Drawing.Point(8, 152)
        Me.gbARError.Name = "gbARError"
        Me.gbARError.Size = New System.Drawing.Size(432, 64)
        Me.gbARError.TabIndex = 5
        Me.gbARError.TabStop = False
        Me.gbARError.Text = "Aspect Ratio Error"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbARError, "Aspect Ratio Error")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.gbARError, "")
        '
        'lARErrorMax
        '
        Me.lARErrorMax.Location = New System.Drawing.Point(216, 28)
        Me.lARErrorMax.Name = "lARErrorMax"
        Me.lARErrorMax.Size = New System.Drawing.Size(72, 16)
        Me.lARErrorMax.TabIndex = 3
        Me.lARErrorMax.Text = "Maximal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lARErrorMax, "Maximal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lARErrorMax, "")
        '
        'lARErrorMin
        '
        Me.lARErrorMin.Location = New System.Drawing.Point(32, 28)
        Me.lARErrorMin.Name = "lARErrorMin"
        Me.lARErrorMin.Size = New System.Drawing.Size(64, 16)
        Me.lARErrorMin.TabIndex = 2
        Me.lARErrorMin.Text = "Minimal:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lARErrorMin, "Minimal:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lARErrorMin, "")
        '
        'OptionsAssistant
        '
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        Me.Controls.Add(Me.gbARError)
        Me.Controls.Add(Me.gbBitrate)
        Me.Controls.Add(Me.gbResolution)
        Me.Controls.Add(Me.gbCompTest)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsAssistant"
        Me.Size = New System.Drawing.Size(448, 296)
        Me.gbCompTest.ResumeLayout(False)
        Me.gbResolution.ResumeLayout(False)
        Me.gbBitrate.ResumeLayout(False)
        Me.gbARError.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbARErrorMin As System.Windows.Forms.ComboBox
    Friend WithEvents cbResolutionMin As System.Windows.Forms.ComboBox
    Friend WithEvents cbResolutionMax As System.Windows.Forms.ComboBox
    Friend WithEvents lCompTestMax As System.Windows.Forms.Label
    Friend WithEvents lCompTestMin As System.Windows.Forms.Label
    Friend WithEvents lResolutionMax As System.Windows.Forms.Label
    Friend WithEvents lResolutionMin As System.Windows.Forms.Label
#End Region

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

    Friend WithEvents gbCompTest As System.Windows.Forms.GroupBox
    Friend WithEvents gbResolution As System.Windows.Forms.GroupBox
    Friend WithEvents cbCompTestMin As System.Windows.Forms.ComboBox
    Friend WithEvents cbCompTestMax As System.Windows.Forms.ComboBox
    Friend WithEvents gbBitrate As System.Windows.Forms.GroupBox
    Friend WithEvents cbBitrateMax As System.Windows.Forms.ComboBox
    Friend WithEvents cbBitrateMin As System.Windows.Forms.ComboBox
    Friend WithEvents lBitrateMax As System.Windows.Forms.Label
    Friend WithEvents lBitrateMin As System.Windows.Forms.Label
    Friend WithEvents gbARError As System.Windows.Forms.GroupBox
    Friend WithEvents cbARErrorMax As System.Windows.Forms.ComboBox
    Friend WithEvents lARErrorMax As System.Windows.Forms.Label
    Friend WithEvents lARErrorMin As System.Windows.Forms.Label
    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider
    Public WithEvents ControlFieldBindingProvider1 As ControlFieldBindingProvider
End Class
