Partial Class OptionsCalculations
    Inherits SettingsBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbITU As System.Windows.Forms.CheckBox
    Friend WithEvents rbCalcBitrate As System.Windows.Forms.RadioButton
    Friend WithEvents rbCalcSize As System.Windows.Forms.RadioButton
    Public WithEvents ControlFieldBindingProvider1 As DVX.ControlFieldBindingProvider
    Friend WithEvents lCropHeightMod As System.Windows.Forms.Label
    Friend WithEvents cbResizeWidthMod As System.Windows.Forms.ComboBox
    Friend WithEvents cbCropWidthMod As System.Windows.Forms.ComboBox
    Friend WithEvents lResizeWidthMod As System.Windows.Forms.Label
    Friend WithEvents cbCropHeightMod As System.Windows.Forms.ComboBox
    Friend WithEvents lResizeHeightMod As System.Windows.Forms.Label
    Friend WithEvents lCropWidthMod As System.Windows.Forms.Label
    Friend WithEvents cbResizeHeightMod As System.Windows.Forms.ComboBox
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lCropHeightMod = New System.Windows.Forms.Label
        Me.cbResizeWidthMod = New System.Windows.Forms.ComboBox
        Me.cbCropWidthMod = New System.Windows.Forms.ComboBox
        Me.lResizeWidthMod = New System.Windows.Forms.Label
        Me.cbCropHeightMod = New System.Windows.Forms.ComboBox
        Me.cbITU = New System.Windows.Forms.CheckBox
        Me.rbCalcBitrate = New System.Windows.Forms.RadioButton
        Me.rbCalcSize = New System.Windows.Forms.RadioButton
        Me.lResizeHeightMod = New System.Windows.Forms.Label
        Me.lCropWidthMod = New System.Windows.Forms.Label
        Me.cbResizeHeightMod = New System.Windows.Forms.ComboBox
        Me.ControlFieldBindingProvider1 = New DVX.ControlFieldBindingProvider
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lCropHeightMod
        '
        Me.lCropHeightMod.Location = New System.Drawing.Point(16, 44)
        Me.lCropHeightMod.Name = "lCropHeightMod"
        Me.lCropHeightMod.Size = New System.Drawing.Size(88, 16)
        Me.lCropHeightMod.TabIndex = 56
        Me.lCropHeightMod.Text = "Width Mod:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lCropHeightMod, "Width Mod:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lCropHeightMod, "")
        '
        'cbResizeWidthMod
        '
        Me.cbResizeWidthMod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResizeWidthMod.Location = New System.Drawing.Point(104, 40)
        Me.cbResizeWidthMod.Name = "cbResizeWidthMod"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbResizeWidthMod, "ResizeWidthMod")
        Me.cbResizeWidthMod.Size = New System.Drawing.Size(56, 21)
        Me.cbResizeWidthMod.TabIndex = 48
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbResizeWidthMod, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbResizeWidthMod, "ResWMod")
        '
        'cbCropWidthMod
        '
        Me.cbCropWidthMod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCropWidthMod.Location = New System.Drawing.Point(288, 40)
        Me.cbCropWidthMod.Name = "cbCropWidthMod"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCropWidthMod, "CropHightMod")
        Me.cbCropWidthMod.Size = New System.Drawing.Size(56, 21)
        Me.cbCropWidthMod.TabIndex = 57
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbCropWidthMod, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbCropWidthMod, "")
        '
        'lResizeWidthMod
        '
        Me.lResizeWidthMod.Location = New System.Drawing.Point(16, 44)
        Me.lResizeWidthMod.Name = "lResizeWidthMod"
        Me.lResizeWidthMod.Size = New System.Drawing.Size(88, 16)
        Me.lResizeWidthMod.TabIndex = 50
        Me.lResizeWidthMod.Text = "Width Mod:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lResizeWidthMod, "Width Mod:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lResizeWidthMod, "")
        '
        'cbCropHeightMod
        '
        Me.cbCropHeightMod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCropHeightMod.Location = New System.Drawing.Point(104, 40)
        Me.cbCropHeightMod.Name = "cbCropHeightMod"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCropHeightMod, "CropWidthMod")
        Me.cbCropHeightMod.Size = New System.Drawing.Size(56, 21)
        Me.cbCropHeightMod.TabIndex = 58
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbCropHeightMod, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbCropHeightMod, "")
        '
        'cbITU
        '
        Me.cbITU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbITU.Location = New System.Drawing.Point(16, 288)
        Me.cbITU.Name = "cbITU"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbITU, "ITU")
        Me.cbITU.Size = New System.Drawing.Size(160, 24)
        Me.cbITU.TabIndex = 52
        Me.cbITU.Text = "ITU-R BT.601 Standard"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbITU, "ITU-R BT.601 Standard")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbITU, "ResITUStandard")
        '
        'rbCalcBitrate
        '
        Me.rbCalcBitrate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCalcBitrate.Location = New System.Drawing.Point(16, 232)
        Me.rbCalcBitrate.Name = "rbCalcBitrate"
        Me.ControlFieldBindingProvider1.SetSetting(Me.rbCalcBitrate, "CalcBitrate")
        Me.rbCalcBitrate.Size = New System.Drawing.Size(160, 16)
        Me.rbCalcBitrate.TabIndex = 53
        Me.rbCalcBitrate.Text = "Calculate Bitrate"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbCalcBitrate, "Calculate Bitrate")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.rbCalcBitrate, "ResRecalcBitrate")
        '
        'rbCalcSize
        '
        Me.rbCalcSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCalcSize.Location = New System.Drawing.Point(16, 256)
        Me.rbCalcSize.Name = "rbCalcSize"
        Me.ControlFieldBindingProvider1.SetSetting(Me.rbCalcSize, "CalcSize")
        Me.rbCalcSize.Size = New System.Drawing.Size(160, 16)
        Me.rbCalcSize.TabIndex = 54
        Me.rbCalcSize.Text = "Calculate Size"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.rbCalcSize, "Calculate Size")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.rbCalcSize, "ResRecalcSize")
        '
        'lResizeHeightMod
        '
        Me.lResizeHeightMod.Location = New System.Drawing.Point(200, 44)
        Me.lResizeHeightMod.Name = "lResizeHeightMod"
        Me.lResizeHeightMod.Size = New System.Drawing.Size(88, 16)
        Me.lResizeHeightMod.TabIndex = 51
        Me.lResizeHeightMod.Text = "Height Mod:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lResizeHeightMod, "Height Mod:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lResizeHeightMod, "")
        '
        'lCropWidthMod
        '
        Me.lCropWidthMod.Location = New System.Drawing.Point(200, 44)
        Me.lCropWidthMod.Name = "lCropWidthMod"
        Me.lCropWidthMod.Size = New System.Drawing.Size(88, 16)
        Me.lCropWidthMod.TabIndex = 55
        Me.lCropWidthMod.Text = "Height Mod:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lCropWidthMod, "Height Mod:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lCropWidthMod, "")
        '
        'cbResizeHeightMod
        '
        Me.cbResizeHeightMod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResizeHeightMod.Location = New System.Drawing.Point(288, 40)
        Me.cbResizeHeightMod.Name = "cbResizeHeightMod"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbResizeHeightMod, "ResizeHeightMod")
        Me.cbResizeHeightMod.Size = New System.Drawing.Size(56, 21)
        Me.cbResizeHeightMod.TabIndex = 49
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbResizeHeightMod, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbResizeHeightMod, "ResHMod")
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVX.DVXProject)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lCropHeightMod)
        Me.GroupBox1.Controls.Add(Me.cbCropWidthMod)
        Me.GroupBox1.Controls.Add(Me.cbCropHeightMod)
        Me.GroupBox1.Controls.Add(Me.lCropWidthMod)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 96)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Crop"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.GroupBox1, "Crop")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.GroupBox1, "")
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lResizeHeightMod)
        Me.GroupBox2.Controls.Add(Me.cbResizeHeightMod)
        Me.GroupBox2.Controls.Add(Me.cbResizeWidthMod)
        Me.GroupBox2.Controls.Add(Me.lResizeWidthMod)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(424, 96)
        Me.GroupBox2.TabIndex = 60
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resize"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.GroupBox2, "Resize")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.GroupBox2, "")
        '
        'OptionsCalculations
        '
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cbITU)
        Me.Controls.Add(Me.rbCalcBitrate)
        Me.Controls.Add(Me.rbCalcSize)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsCalculations"
        Me.Size = New System.Drawing.Size(440, 320)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
