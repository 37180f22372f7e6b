Partial Class OptionsGeneral
    Inherits DVX.SettingsBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbUseVirtualDub = New System.Windows.Forms.CheckBox()
        Me.cbAutoCompTest = New System.Windows.Forms.CheckBox()
        Me.cbAutoChangeSize = New System.Windows.Forms.CheckBox()
        Me.bRemove = New System.Windows.Forms.Button()
        Me.cbAutoCropAndResize = New System.Windows.Forms.CheckBox()
        Me.cbBurnerCl = New System.Windows.Forms.ComboBox()
        Me.lContainer = New System.Windows.Forms.Label()
        Me.lFiles = New System.Windows.Forms.Label()
        Me.lbFiles = New System.Windows.Forms.ListBox()
        Me.lBurn = New System.Windows.Forms.Label()
        Me.cbSplit = New System.Windows.Forms.CheckBox()
        Me.bAdd = New System.Windows.Forms.Button()
        Me.cbContainer = New System.Windows.Forms.ComboBox()
        Me.cbXCD = New System.Windows.Forms.CheckBox()
        Me.ControlFieldBindingProvider1 = New DVX.ControlFieldBindingProvider()
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider()
        Me.SuspendLayout()
        '
        'cbUseVirtualDub
        '
        Me.cbUseVirtualDub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbUseVirtualDub.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbUseVirtualDub.Location = New System.Drawing.Point(8, 128)
        Me.cbUseVirtualDub.Name = "cbUseVirtualDub"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbUseVirtualDub, "UseVirtualDub")
        Me.cbUseVirtualDub.Size = New System.Drawing.Size(328, 16)
        Me.cbUseVirtualDub.TabIndex = 89
        Me.cbUseVirtualDub.Text = "Use VirtualDub instead of VirtualDubMod"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbUseVirtualDub, "Use VirtualDub instead of VirtualDubMod")
        '
        'cbAutoCompTest
        '
        Me.cbAutoCompTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAutoCompTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAutoCompTest.Location = New System.Drawing.Point(8, 56)
        Me.cbAutoCompTest.Name = "cbAutoCompTest"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbAutoCompTest, "AutoCompTest")
        Me.cbAutoCompTest.Size = New System.Drawing.Size(328, 16)
        Me.cbAutoCompTest.TabIndex = 88
        Me.cbAutoCompTest.Text = "Start compressibility check automatically"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbAutoCompTest, "Start compressibility check automatically")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbAutoCompTest, "ResAutoCompTest")
        '
        'cbAutoChangeSize
        '
        Me.cbAutoChangeSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAutoChangeSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAutoChangeSize.Location = New System.Drawing.Point(8, 32)
        Me.cbAutoChangeSize.Name = "cbAutoChangeSize"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbAutoChangeSize, "AutoChangeSize")
        Me.cbAutoChangeSize.Size = New System.Drawing.Size(328, 16)
        Me.cbAutoChangeSize.TabIndex = 86
        Me.cbAutoChangeSize.Text = "Change the target file size automatically"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbAutoChangeSize, "Change the target file size automatically")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbAutoChangeSize, "Automatic adjustment of the size after the compressibility check")
        '
        'bRemove
        '
        Me.bRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bRemove.Location = New System.Drawing.Point(312, 240)
        Me.bRemove.Name = "bRemove"
        Me.bRemove.Size = New System.Drawing.Size(24, 23)
        Me.bRemove.TabIndex = 78
        Me.bRemove.Text = "-"
        '
        'cbAutoCropAndResize
        '
        Me.cbAutoCropAndResize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAutoCropAndResize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAutoCropAndResize.Location = New System.Drawing.Point(8, 8)
        Me.cbAutoCropAndResize.Name = "cbAutoCropAndResize"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbAutoCropAndResize, "AutoCropAndResize")
        Me.cbAutoCropAndResize.Size = New System.Drawing.Size(328, 16)
        Me.cbAutoCropAndResize.TabIndex = 83
        Me.cbAutoCropAndResize.Text = "Crop and resize automatically"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbAutoCropAndResize, "Crop and resize automatically")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbAutoCropAndResize, "ResAutoCropResize")
        '
        'cbBurnerCl
        '
        Me.cbBurnerCl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBurnerCl.Location = New System.Drawing.Point(144, 288)
        Me.cbBurnerCl.Name = "cbBurnerCl"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbBurnerCl, "")
        Me.cbBurnerCl.Size = New System.Drawing.Size(160, 21)
        Me.cbBurnerCl.TabIndex = 80
        '
        'lContainer
        '
        Me.lContainer.Location = New System.Drawing.Point(8, 180)
        Me.lContainer.Name = "lContainer"
        Me.lContainer.Size = New System.Drawing.Size(136, 16)
        Me.lContainer.TabIndex = 85
        Me.lContainer.Text = "Containerformat:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lContainer, "Containerformat:")
        '
        'lFiles
        '
        Me.lFiles.Location = New System.Drawing.Point(8, 216)
        Me.lFiles.Name = "lFiles"
        Me.lFiles.Size = New System.Drawing.Size(136, 16)
        Me.lFiles.TabIndex = 79
        Me.lFiles.Text = "Additional Files:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lFiles, "Additional Files:")
        '
        'lbFiles
        '
        Me.lbFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFiles.Location = New System.Drawing.Point(144, 216)
        Me.lbFiles.Name = "lbFiles"
        Me.lbFiles.Size = New System.Drawing.Size(160, 69)
        Me.lbFiles.TabIndex = 76
        '
        'lBurn
        '
        Me.lBurn.Location = New System.Drawing.Point(8, 292)
        Me.lBurn.Name = "lBurn"
        Me.lBurn.Size = New System.Drawing.Size(136, 16)
        Me.lBurn.TabIndex = 82
        Me.lBurn.Text = "Burn command line:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lBurn, "Burn command line:")
        '
        'cbSplit
        '
        Me.cbSplit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSplit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbSplit.Location = New System.Drawing.Point(8, 80)
        Me.cbSplit.Name = "cbSplit"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbSplit, "Split")
        Me.cbSplit.Size = New System.Drawing.Size(328, 16)
        Me.cbSplit.TabIndex = 87
        Me.cbSplit.Text = "Split file into CD's"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbSplit, "Split file into CD's")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbSplit, "ResSplitAtCDSize")
        '
        'bAdd
        '
        Me.bAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bAdd.Location = New System.Drawing.Point(312, 216)
        Me.bAdd.Name = "bAdd"
        Me.bAdd.Size = New System.Drawing.Size(24, 23)
        Me.bAdd.TabIndex = 77
        Me.bAdd.Text = "+"
        '
        'cbContainer
        '
        Me.cbContainer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbContainer.Location = New System.Drawing.Point(144, 176)
        Me.cbContainer.Name = "cbContainer"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbContainer, "Container")
        Me.cbContainer.Size = New System.Drawing.Size(48, 21)
        Me.cbContainer.TabIndex = 84
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbContainer, "It's recommend to use AVI with MP3 CBR or MKV with AAC and optional subtitles.")
        '
        'cbXCD
        '
        Me.cbXCD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbXCD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbXCD.Location = New System.Drawing.Point(8, 104)
        Me.cbXCD.Name = "cbXCD"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbXCD, "XCD")
        Me.cbXCD.Size = New System.Drawing.Size(328, 16)
        Me.cbXCD.TabIndex = 81
        Me.cbXCD.Text = "Create XCD Image"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbXCD, "Create XCD Image")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbXCD, "ResXCD")
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVX.DVXProject)
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        '
        'OptionsGeneral
        '
        Me.Controls.Add(Me.cbUseVirtualDub)
        Me.Controls.Add(Me.cbAutoCompTest)
        Me.Controls.Add(Me.cbAutoChangeSize)
        Me.Controls.Add(Me.bRemove)
        Me.Controls.Add(Me.cbAutoCropAndResize)
        Me.Controls.Add(Me.cbBurnerCl)
        Me.Controls.Add(Me.lContainer)
        Me.Controls.Add(Me.lFiles)
        Me.Controls.Add(Me.lbFiles)
        Me.Controls.Add(Me.lBurn)
        Me.Controls.Add(Me.cbSplit)
        Me.Controls.Add(Me.bAdd)
        Me.Controls.Add(Me.cbContainer)
        Me.Controls.Add(Me.cbXCD)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsGeneral"
        Me.Size = New System.Drawing.Size(344, 320)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbUseVirtualDub As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoCompTest As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoChangeSize As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoCropAndResize As System.Windows.Forms.CheckBox
    Friend WithEvents lbFiles As System.Windows.Forms.ListBox
    Friend WithEvents cbSplit As System.Windows.Forms.CheckBox
    Friend WithEvents bAdd As System.Windows.Forms.Button
    Friend WithEvents cbXCD As System.Windows.Forms.CheckBox
    Friend WithEvents cbBurnerCl As System.Windows.Forms.ComboBox
    Friend WithEvents lContainer As System.Windows.Forms.Label
    Friend WithEvents lFiles As System.Windows.Forms.Label
    Friend WithEvents lBurn As System.Windows.Forms.Label
    Friend WithEvents cbContainer As System.Windows.Forms.ComboBox
    Friend WithEvents bRemove As System.Windows.Forms.Button
    Public WithEvents ControlFieldBindingProvider1 As DVX.ControlFieldBindingProvider
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
End Class
