Partial Class OptionsCodec
    Inherits DVX.SettingsBase

    Private components As System.ComponentModel.IContainer

    Friend WithEvents bTest As System.Windows.Forms.Button
    Friend WithEvents bFirstPass As System.Windows.Forms.Button
    Friend WithEvents bCompTest As System.Windows.Forms.Button
    Friend WithEvents bCredits As System.Windows.Forms.Button
    Friend WithEvents bSecondPass As System.Windows.Forms.Button
    Friend WithEvents tbCompTest As System.Windows.Forms.TrackBar
    Friend WithEvents bCommon As System.Windows.Forms.Button
    Friend WithEvents lCompTestValue As System.Windows.Forms.Label
    Friend WithEvents lComTest As System.Windows.Forms.Label
    Friend WithEvents cbCodecs As System.Windows.Forms.ComboBox
    Friend WithEvents cbPasses As System.Windows.Forms.ComboBox
    Public WithEvents ControlFieldBindingProvider1 As DVX.ControlFieldBindingProvider
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    Friend WithEvents lCodec As System.Windows.Forms.Label
    Friend WithEvents lPasses As System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lCompTestValue = New System.Windows.Forms.Label()
        Me.bTest = New System.Windows.Forms.Button()
        Me.bFirstPass = New System.Windows.Forms.Button()
        Me.tbCompTest = New System.Windows.Forms.TrackBar()
        Me.bCompTest = New System.Windows.Forms.Button()
        Me.bCredits = New System.Windows.Forms.Button()
        Me.lComTest = New System.Windows.Forms.Label()
        Me.bCommon = New System.Windows.Forms.Button()
        Me.cbCodecs = New System.Windows.Forms.ComboBox()
        Me.cbPasses = New System.Windows.Forms.ComboBox()
        Me.lCodec = New System.Windows.Forms.Label()
        Me.bSecondPass = New System.Windows.Forms.Button()
        Me.lPasses = New System.Windows.Forms.Label()
        Me.ControlFieldBindingProvider1 = New DVX.ControlFieldBindingProvider()
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider()
        CType(Me.tbCompTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lCompTestValue
        '
        Me.lCompTestValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lCompTestValue.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lCompTestValue.Location = New System.Drawing.Point(136, 256)
        Me.lCompTestValue.Name = "lCompTestValue"
        Me.lCompTestValue.Size = New System.Drawing.Size(48, 16)
        Me.lCompTestValue.TabIndex = 53
        Me.lCompTestValue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'bTest
        '
        Me.bTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bTest.Location = New System.Drawing.Point(352, 8)
        Me.bTest.Name = "bTest"
        Me.bTest.Size = New System.Drawing.Size(48, 24)
        Me.bTest.TabIndex = 60
        Me.bTest.Text = "Test"
        Me.bTest.Visible = False
        '
        'bFirstPass
        '
        Me.bFirstPass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bFirstPass.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bFirstPass.Location = New System.Drawing.Point(8, 96)
        Me.bFirstPass.Name = "bFirstPass"
        Me.bFirstPass.Size = New System.Drawing.Size(392, 24)
        Me.bFirstPass.TabIndex = 54
        Me.bFirstPass.Text = "First Pass"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bFirstPass, "First Pass")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bFirstPass, "ResCodecSettingsFirst2")
        '
        'tbCompTest
        '
        Me.tbCompTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCompTest.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbCompTest.Location = New System.Drawing.Point(0, 280)
        Me.tbCompTest.Maximum = 20
        Me.tbCompTest.Minimum = 1
        Me.tbCompTest.Name = "tbCompTest"
        Me.ControlFieldBindingProvider1.SetSetting(Me.tbCompTest, "CompTest")
        Me.tbCompTest.Size = New System.Drawing.Size(408, 45)
        Me.tbCompTest.TabIndex = 52
        Me.tbCompTest.Value = 3
        '
        'bCompTest
        '
        Me.bCompTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCompTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCompTest.Location = New System.Drawing.Point(8, 208)
        Me.bCompTest.Name = "bCompTest"
        Me.bCompTest.Size = New System.Drawing.Size(392, 24)
        Me.bCompTest.TabIndex = 62
        Me.bCompTest.Text = "Compressibility Check"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCompTest, "Compressibility Check")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bCompTest, "ResCodecSettingsCompTest")
        '
        'bCredits
        '
        Me.bCredits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCredits.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCredits.Location = New System.Drawing.Point(8, 160)
        Me.bCredits.Name = "bCredits"
        Me.bCredits.Size = New System.Drawing.Size(392, 24)
        Me.bCredits.TabIndex = 56
        Me.bCredits.Text = "Credits"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCredits, "Credits")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bCredits, "ResCodecSettingsCredits")
        '
        'lComTest
        '
        Me.lComTest.Location = New System.Drawing.Point(8, 256)
        Me.lComTest.Name = "lComTest"
        Me.lComTest.Size = New System.Drawing.Size(120, 16)
        Me.lComTest.TabIndex = 58
        Me.lComTest.Text = "Compressibility Check:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lComTest, "Compressibility Check:")
        '
        'bCommon
        '
        Me.bCommon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCommon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCommon.Location = New System.Drawing.Point(8, 48)
        Me.bCommon.Name = "bCommon"
        Me.bCommon.Size = New System.Drawing.Size(392, 24)
        Me.bCommon.TabIndex = 64
        Me.bCommon.Text = "Common"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCommon, "Common")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bCommon, "ResCodecSettingsCommon")
        '
        'cbCodecs
        '
        Me.cbCodecs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCodecs.Location = New System.Drawing.Point(72, 8)
        Me.cbCodecs.Name = "cbCodecs"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCodecs, "")
        Me.cbCodecs.Size = New System.Drawing.Size(128, 21)
        Me.cbCodecs.TabIndex = 61
        '
        'cbPasses
        '
        Me.cbPasses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPasses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPasses.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cbPasses.Location = New System.Drawing.Point(288, 8)
        Me.cbPasses.MaxDropDownItems = 10
        Me.cbPasses.Name = "cbPasses"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbPasses, "")
        Me.cbPasses.Size = New System.Drawing.Size(56, 21)
        Me.cbPasses.TabIndex = 59
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbPasses, "ResPass")
        '
        'lCodec
        '
        Me.lCodec.Location = New System.Drawing.Point(8, 13)
        Me.lCodec.Name = "lCodec"
        Me.lCodec.Size = New System.Drawing.Size(64, 16)
        Me.lCodec.TabIndex = 63
        Me.lCodec.Text = "Codec:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lCodec, "Codec:")
        '
        'bSecondPass
        '
        Me.bSecondPass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSecondPass.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSecondPass.Location = New System.Drawing.Point(8, 128)
        Me.bSecondPass.Name = "bSecondPass"
        Me.bSecondPass.Size = New System.Drawing.Size(392, 24)
        Me.bSecondPass.TabIndex = 55
        Me.bSecondPass.Text = "Second Pass"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bSecondPass, "Second Pass")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bSecondPass, "ResCodecSettingsSecond2")
        '
        'lPasses
        '
        Me.lPasses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lPasses.Location = New System.Drawing.Point(208, 13)
        Me.lPasses.Name = "lPasses"
        Me.lPasses.Size = New System.Drawing.Size(80, 16)
        Me.lPasses.TabIndex = 57
        Me.lPasses.Text = "Passes:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lPasses, "Passes:")
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVX.DVXProject)
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        '
        'OptionsCodec
        '
        Me.Controls.Add(Me.lCompTestValue)
        Me.Controls.Add(Me.bTest)
        Me.Controls.Add(Me.bFirstPass)
        Me.Controls.Add(Me.tbCompTest)
        Me.Controls.Add(Me.bCompTest)
        Me.Controls.Add(Me.bCredits)
        Me.Controls.Add(Me.lComTest)
        Me.Controls.Add(Me.bCommon)
        Me.Controls.Add(Me.cbCodecs)
        Me.Controls.Add(Me.cbPasses)
        Me.Controls.Add(Me.lCodec)
        Me.Controls.Add(Me.bSecondPass)
        Me.Controls.Add(Me.lPasses)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsCodec"
        Me.Size = New System.Drawing.Size(408, 328)
        CType(Me.tbCompTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
