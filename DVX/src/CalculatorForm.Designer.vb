Partial Class CalculatorForm
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lSourceRateLabel As System.Windows.Forms.Label
    Friend WithEvents lSourceRate As System.Windows.Forms.Label
    Friend WithEvents lZoomLabel As System.Windows.Forms.Label
    Friend WithEvents lZoom As System.Windows.Forms.Label
    Friend WithEvents miSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mi50 As System.Windows.Forms.MenuItem
    Friend WithEvents mi2x800 As System.Windows.Forms.MenuItem
    Friend WithEvents mi70 As System.Windows.Forms.MenuItem
    Friend WithEvents mi80 As System.Windows.Forms.MenuItem
    Public WithEvents tbTargetHeight As System.Windows.Forms.TextBox
    Public WithEvents tbTargetWidth As System.Windows.Forms.TextBox
    Friend WithEvents mi2x700 As System.Windows.Forms.MenuItem
    Friend WithEvents gbBitrate As System.Windows.Forms.GroupBox
    Public WithEvents lCropHeight As System.Windows.Forms.Label
    Public WithEvents lCropWidth As System.Windows.Forms.Label
    Friend WithEvents lPixelValue As System.Windows.Forms.Label
    Friend WithEvents lPixel As System.Windows.Forms.Label
    Friend WithEvents MenuItemTranslationProvider1 As MenuItemTranslationProvider
    Friend WithEvents lARUsedValue As System.Windows.Forms.Label
    Friend WithEvents lARValue As System.Windows.Forms.Label
    Friend WithEvents mi2x650 As System.Windows.Forms.MenuItem
    Friend WithEvents lAR1 As System.Windows.Forms.Label
    Friend WithEvents mi800 As System.Windows.Forms.MenuItem
    Friend WithEvents lARUsed1 As System.Windows.Forms.Label
    Friend WithEvents gbSource As System.Windows.Forms.GroupBox
    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider
    Friend WithEvents tbBottom As System.Windows.Forms.TextBox
    Friend WithEvents tbTop As System.Windows.Forms.TextBox
    Friend WithEvents tbRight As System.Windows.Forms.TextBox
    Friend WithEvents tbLeft As System.Windows.Forms.TextBox
    Friend WithEvents lblSourceWidth As System.Windows.Forms.Label
    Friend WithEvents lblSourceHeigth As System.Windows.Forms.Label
    Friend WithEvents tbResize As System.Windows.Forms.TrackBar
    Friend WithEvents gbResize As System.Windows.Forms.GroupBox
    Friend WithEvents miSeperator0 As System.Windows.Forms.MenuItem
    Friend WithEvents gbCrop As System.Windows.Forms.GroupBox
    Public WithEvents lblOverhead As System.Windows.Forms.Label
    Public WithEvents labOverhead As System.Windows.Forms.Label
    Friend WithEvents labFiles As System.Windows.Forms.Label
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents lblSourceFrames As System.Windows.Forms.Label
    Friend WithEvents tbBitrate As System.Windows.Forms.TextBox
    Friend WithEvents lbBitrate As System.Windows.Forms.Label
    Friend WithEvents lbSize As System.Windows.Forms.Label
    Friend WithEvents lbTargetHeight As System.Windows.Forms.Label
    Friend WithEvents lbTargetWidth As System.Windows.Forms.Label
    Friend WithEvents lbSourceHeigth As System.Windows.Forms.Label
    Friend WithEvents mi700 As System.Windows.Forms.MenuItem
    Friend WithEvents lbSourceWidth As System.Windows.Forms.Label
    Friend WithEvents lbSourceFrames As System.Windows.Forms.Label
    Friend WithEvents lbLength As System.Windows.Forms.Label
    Public WithEvents lbComp As System.Windows.Forms.Label
    Public WithEvents lblPercent As System.Windows.Forms.Label
    Public WithEvents lbPercent As System.Windows.Forms.Label
    Public WithEvents lblBPF As System.Windows.Forms.Label
    Public WithEvents lbAudioBitrate As System.Windows.Forms.Label
    Public WithEvents lblComp As System.Windows.Forms.Label
    Public WithEvents lblAudio As System.Windows.Forms.Label
    Friend WithEvents tbSize As System.Windows.Forms.TextBox
    Friend WithEvents mi60 As System.Windows.Forms.MenuItem
    Friend WithEvents mi650 As System.Windows.Forms.MenuItem
    Friend WithEvents lbTargetLength As System.Windows.Forms.Label
    Friend WithEvents lbCropHeightText As System.Windows.Forms.Label
    Friend WithEvents lbCropWidthText As System.Windows.Forms.Label
    Friend WithEvents lbSourceLength As System.Windows.Forms.Label
    Friend WithEvents lbSourceLengthText As System.Windows.Forms.Label
    Friend WithEvents bSizeContext As System.Windows.Forms.Button
    Public WithEvents cb169 As System.Windows.Forms.CheckBox
    Public WithEvents l_BPF As System.Windows.Forms.Label
    Friend WithEvents cmSize As System.Windows.Forms.ContextMenu

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalculatorForm))
        Me.gbResize = New System.Windows.Forms.GroupBox()
        Me.lPixelValue = New System.Windows.Forms.Label()
        Me.lPixel = New System.Windows.Forms.Label()
        Me.tbResize = New System.Windows.Forms.TrackBar()
        Me.lZoom = New System.Windows.Forms.Label()
        Me.lZoomLabel = New System.Windows.Forms.Label()
        Me.tbTargetHeight = New System.Windows.Forms.TextBox()
        Me.tbTargetWidth = New System.Windows.Forms.TextBox()
        Me.lbTargetHeight = New System.Windows.Forms.Label()
        Me.lbTargetWidth = New System.Windows.Forms.Label()
        Me.lARValue = New System.Windows.Forms.Label()
        Me.lAR1 = New System.Windows.Forms.Label()
        Me.lARUsedValue = New System.Windows.Forms.Label()
        Me.lARUsed1 = New System.Windows.Forms.Label()
        Me.lblSourceHeigth = New System.Windows.Forms.Label()
        Me.lblSourceWidth = New System.Windows.Forms.Label()
        Me.lbSourceHeigth = New System.Windows.Forms.Label()
        Me.lbSourceWidth = New System.Windows.Forms.Label()
        Me.tbBottom = New System.Windows.Forms.TextBox()
        Me.tbTop = New System.Windows.Forms.TextBox()
        Me.tbRight = New System.Windows.Forms.TextBox()
        Me.tbLeft = New System.Windows.Forms.TextBox()
        Me.lCropHeight = New System.Windows.Forms.Label()
        Me.lCropWidth = New System.Windows.Forms.Label()
        Me.lbCropHeightText = New System.Windows.Forms.Label()
        Me.lbCropWidthText = New System.Windows.Forms.Label()
        Me.gbSource = New System.Windows.Forms.GroupBox()
        Me.cb169 = New System.Windows.Forms.CheckBox()
        Me.lbSourceLength = New System.Windows.Forms.Label()
        Me.lbSourceLengthText = New System.Windows.Forms.Label()
        Me.lSourceRate = New System.Windows.Forms.Label()
        Me.lSourceRateLabel = New System.Windows.Forms.Label()
        Me.lblSourceFrames = New System.Windows.Forms.Label()
        Me.lbSourceFrames = New System.Windows.Forms.Label()
        Me.gbCrop = New System.Windows.Forms.GroupBox()
        Me.gbBitrate = New System.Windows.Forms.GroupBox()
        Me.bSizeContext = New System.Windows.Forms.Button()
        Me.cmSize = New System.Windows.Forms.ContextMenu()
        Me.mi650 = New System.Windows.Forms.MenuItem()
        Me.mi700 = New System.Windows.Forms.MenuItem()
        Me.mi800 = New System.Windows.Forms.MenuItem()
        Me.miSeperator0 = New System.Windows.Forms.MenuItem()
        Me.mi2x650 = New System.Windows.Forms.MenuItem()
        Me.mi2x700 = New System.Windows.Forms.MenuItem()
        Me.mi2x800 = New System.Windows.Forms.MenuItem()
        Me.miSeperator1 = New System.Windows.Forms.MenuItem()
        Me.mi50 = New System.Windows.Forms.MenuItem()
        Me.mi60 = New System.Windows.Forms.MenuItem()
        Me.mi70 = New System.Windows.Forms.MenuItem()
        Me.mi80 = New System.Windows.Forms.MenuItem()
        Me.lbTargetLength = New System.Windows.Forms.Label()
        Me.tbSize = New System.Windows.Forms.TextBox()
        Me.lblAudio = New System.Windows.Forms.Label()
        Me.lbAudioBitrate = New System.Windows.Forms.Label()
        Me.l_BPF = New System.Windows.Forms.Label()
        Me.lblBPF = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.lbPercent = New System.Windows.Forms.Label()
        Me.lblComp = New System.Windows.Forms.Label()
        Me.lbComp = New System.Windows.Forms.Label()
        Me.lbSize = New System.Windows.Forms.Label()
        Me.lbBitrate = New System.Windows.Forms.Label()
        Me.tbBitrate = New System.Windows.Forms.TextBox()
        Me.lbLength = New System.Windows.Forms.Label()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.labFiles = New System.Windows.Forms.Label()
        Me.lblOverhead = New System.Windows.Forms.Label()
        Me.labOverhead = New System.Windows.Forms.Label()
        Me.ControlTranslationProvider1 = New ControlTranslationProvider()
        Me.MenuItemTranslationProvider1 = New MenuItemTranslationProvider()
        Me.gbResize.SuspendLayout()
        CType(Me.tbResize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSource.SuspendLayout()
        Me.gbCrop.SuspendLayout()
        Me.gbBitrate.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbResize
        '
        Me.gbResize.Controls.Add(Me.lPixelValue)
        Me.gbResize.Controls.Add(Me.lPixel)
        Me.gbResize.Controls.Add(Me.tbResize)
        Me.gbResize.Controls.Add(Me.lZoom)
        Me.gbResize.Controls.Add(Me.lZoomLabel)
        Me.gbResize.Controls.Add(Me.tbTargetHeight)
        Me.gbResize.Controls.Add(Me.tbTargetWidth)
        Me.gbResize.Controls.Add(Me.lbTargetHeight)
        Me.gbResize.Controls.Add(Me.lbTargetWidth)
        Me.gbResize.Controls.Add(Me.lARValue)
        Me.gbResize.Controls.Add(Me.lAR1)
        Me.gbResize.Controls.Add(Me.lARUsedValue)
        Me.gbResize.Controls.Add(Me.lARUsed1)
        Me.gbResize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbResize.Location = New System.Drawing.Point(8, 158)
        Me.gbResize.Name = "gbResize"
        Me.gbResize.Size = New System.Drawing.Size(248, 160)
        Me.gbResize.TabIndex = 8
        Me.gbResize.TabStop = False
        Me.gbResize.Text = "Resize"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbResize, "Resize")
        '
        'lPixelValue
        '
        Me.lPixelValue.Location = New System.Drawing.Point(72, 88)
        Me.lPixelValue.Name = "lPixelValue"
        Me.lPixelValue.Size = New System.Drawing.Size(48, 16)
        Me.lPixelValue.TabIndex = 50
        Me.lPixelValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lPixelValue, "ResPixels")
        '
        'lPixel
        '
        Me.lPixel.Location = New System.Drawing.Point(8, 88)
        Me.lPixel.Name = "lPixel"
        Me.lPixel.Size = New System.Drawing.Size(64, 16)
        Me.lPixel.TabIndex = 49
        Me.lPixel.Text = "Pixel:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lPixel, "Pixel:")
        Me.lPixel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbResize
        '
        Me.tbResize.AutoSize = False
        Me.tbResize.BackColor = System.Drawing.SystemColors.Control
        Me.tbResize.Location = New System.Drawing.Point(8, 48)
        Me.tbResize.Name = "tbResize"
        Me.tbResize.Size = New System.Drawing.Size(232, 32)
        Me.tbResize.TabIndex = 46
        '
        'lZoom
        '
        Me.lZoom.Location = New System.Drawing.Point(176, 88)
        Me.lZoom.Name = "lZoom"
        Me.lZoom.Size = New System.Drawing.Size(64, 16)
        Me.lZoom.TabIndex = 44
        Me.lZoom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lZoomLabel
        '
        Me.lZoomLabel.Location = New System.Drawing.Point(128, 88)
        Me.lZoomLabel.Name = "lZoomLabel"
        Me.lZoomLabel.Size = New System.Drawing.Size(48, 16)
        Me.lZoomLabel.TabIndex = 42
        Me.lZoomLabel.Text = "Zoom:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lZoomLabel, "Zoom:")
        Me.lZoomLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTargetHeight
        '
        Me.tbTargetHeight.Location = New System.Drawing.Point(192, 20)
        Me.tbTargetHeight.Name = "tbTargetHeight"
        Me.tbTargetHeight.Size = New System.Drawing.Size(40, 20)
        Me.tbTargetHeight.TabIndex = 40
        Me.tbTargetHeight.Text = ""
        Me.tbTargetHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbTargetHeight, "The value can be changed with the page up/page down key")
        '
        'tbTargetWidth
        '
        Me.tbTargetWidth.Location = New System.Drawing.Point(72, 20)
        Me.tbTargetWidth.Name = "tbTargetWidth"
        Me.tbTargetWidth.Size = New System.Drawing.Size(40, 20)
        Me.tbTargetWidth.TabIndex = 39
        Me.tbTargetWidth.Text = ""
        Me.tbTargetWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbTargetWidth, "The value can be changed with the page up/page down key")
        '
        'lbTargetHeight
        '
        Me.lbTargetHeight.Location = New System.Drawing.Point(128, 22)
        Me.lbTargetHeight.Name = "lbTargetHeight"
        Me.lbTargetHeight.Size = New System.Drawing.Size(64, 16)
        Me.lbTargetHeight.TabIndex = 38
        Me.lbTargetHeight.Text = "Height:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbTargetHeight, "Height:")
        Me.lbTargetHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTargetWidth
        '
        Me.lbTargetWidth.Location = New System.Drawing.Point(8, 22)
        Me.lbTargetWidth.Name = "lbTargetWidth"
        Me.lbTargetWidth.Size = New System.Drawing.Size(64, 16)
        Me.lbTargetWidth.TabIndex = 37
        Me.lbTargetWidth.Text = "Width:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbTargetWidth, "Width:")
        Me.lbTargetWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lARValue
        '
        Me.lARValue.Location = New System.Drawing.Point(160, 112)
        Me.lARValue.Name = "lARValue"
        Me.lARValue.Size = New System.Drawing.Size(80, 16)
        Me.lARValue.TabIndex = 13
        Me.lARValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lAR1
        '
        Me.lAR1.Location = New System.Drawing.Point(8, 112)
        Me.lAR1.Name = "lAR1"
        Me.lAR1.Size = New System.Drawing.Size(152, 16)
        Me.lAR1.TabIndex = 12
        Me.lAR1.Text = "Desired Aspect Ratio:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lAR1, "Desired Aspect Ratio:")
        Me.lAR1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lARUsedValue
        '
        Me.lARUsedValue.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lARUsedValue.Location = New System.Drawing.Point(160, 136)
        Me.lARUsedValue.Name = "lARUsedValue"
        Me.lARUsedValue.Size = New System.Drawing.Size(80, 16)
        Me.lARUsedValue.TabIndex = 24
        Me.lARUsedValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lARUsed1
        '
        Me.lARUsed1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lARUsed1.Location = New System.Drawing.Point(8, 136)
        Me.lARUsed1.Name = "lARUsed1"
        Me.lARUsed1.Size = New System.Drawing.Size(152, 16)
        Me.lARUsed1.TabIndex = 23
        Me.lARUsed1.Text = "Used Aspect Ratio:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lARUsed1, "Used Aspect Ratio:")
        Me.lARUsed1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSourceHeigth
        '
        Me.lblSourceHeigth.Location = New System.Drawing.Point(200, 24)
        Me.lblSourceHeigth.Name = "lblSourceHeigth"
        Me.lblSourceHeigth.Size = New System.Drawing.Size(40, 16)
        Me.lblSourceHeigth.TabIndex = 36
        Me.lblSourceHeigth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSourceWidth
        '
        Me.lblSourceWidth.Location = New System.Drawing.Point(64, 24)
        Me.lblSourceWidth.Name = "lblSourceWidth"
        Me.lblSourceWidth.Size = New System.Drawing.Size(48, 16)
        Me.lblSourceWidth.TabIndex = 35
        Me.lblSourceWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSourceHeigth
        '
        Me.lbSourceHeigth.Location = New System.Drawing.Point(120, 24)
        Me.lbSourceHeigth.Name = "lbSourceHeigth"
        Me.lbSourceHeigth.Size = New System.Drawing.Size(80, 16)
        Me.lbSourceHeigth.TabIndex = 34
        Me.lbSourceHeigth.Text = "Height:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbSourceHeigth, "Height:")
        Me.lbSourceHeigth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSourceWidth
        '
        Me.lbSourceWidth.Location = New System.Drawing.Point(8, 24)
        Me.lbSourceWidth.Name = "lbSourceWidth"
        Me.lbSourceWidth.Size = New System.Drawing.Size(56, 16)
        Me.lbSourceWidth.TabIndex = 33
        Me.lbSourceWidth.Text = "Width:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbSourceWidth, "Width:")
        Me.lbSourceWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbBottom
        '
        Me.tbBottom.Location = New System.Drawing.Point(180, 52)
        Me.tbBottom.Name = "tbBottom"
        Me.tbBottom.Size = New System.Drawing.Size(24, 20)
        Me.tbBottom.TabIndex = 28
        Me.tbBottom.Text = ""
        Me.tbBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbTop
        '
        Me.tbTop.Location = New System.Drawing.Point(180, 14)
        Me.tbTop.Name = "tbTop"
        Me.tbTop.Size = New System.Drawing.Size(24, 20)
        Me.tbTop.TabIndex = 27
        Me.tbTop.Text = ""
        Me.tbTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbRight
        '
        Me.tbRight.Location = New System.Drawing.Point(203, 33)
        Me.tbRight.Name = "tbRight"
        Me.tbRight.Size = New System.Drawing.Size(24, 20)
        Me.tbRight.TabIndex = 26
        Me.tbRight.Text = ""
        Me.tbRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbLeft
        '
        Me.tbLeft.Location = New System.Drawing.Point(157, 33)
        Me.tbLeft.Name = "tbLeft"
        Me.tbLeft.Size = New System.Drawing.Size(24, 20)
        Me.tbLeft.TabIndex = 25
        Me.tbLeft.Text = ""
        Me.tbLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lCropHeight
        '
        Me.lCropHeight.Location = New System.Drawing.Point(64, 48)
        Me.lCropHeight.Name = "lCropHeight"
        Me.lCropHeight.Size = New System.Drawing.Size(80, 16)
        Me.lCropHeight.TabIndex = 17
        Me.lCropHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lCropWidth
        '
        Me.lCropWidth.Location = New System.Drawing.Point(64, 24)
        Me.lCropWidth.Name = "lCropWidth"
        Me.lCropWidth.Size = New System.Drawing.Size(80, 16)
        Me.lCropWidth.TabIndex = 16
        Me.lCropWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCropHeightText
        '
        Me.lbCropHeightText.Location = New System.Drawing.Point(8, 48)
        Me.lbCropHeightText.Name = "lbCropHeightText"
        Me.lbCropHeightText.Size = New System.Drawing.Size(56, 16)
        Me.lbCropHeightText.TabIndex = 15
        Me.lbCropHeightText.Text = "Height:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbCropHeightText, "Height:")
        Me.lbCropHeightText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCropWidthText
        '
        Me.lbCropWidthText.Location = New System.Drawing.Point(8, 24)
        Me.lbCropWidthText.Name = "lbCropWidthText"
        Me.lbCropWidthText.Size = New System.Drawing.Size(56, 16)
        Me.lbCropWidthText.TabIndex = 14
        Me.lbCropWidthText.Text = "Width:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbCropWidthText, "Width:")
        Me.lbCropWidthText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbSource
        '
        Me.gbSource.Controls.Add(Me.cb169)
        Me.gbSource.Controls.Add(Me.lbSourceLength)
        Me.gbSource.Controls.Add(Me.lbSourceLengthText)
        Me.gbSource.Controls.Add(Me.lSourceRate)
        Me.gbSource.Controls.Add(Me.lSourceRateLabel)
        Me.gbSource.Controls.Add(Me.lblSourceFrames)
        Me.gbSource.Controls.Add(Me.lbSourceFrames)
        Me.gbSource.Controls.Add(Me.lblSourceHeigth)
        Me.gbSource.Controls.Add(Me.lblSourceWidth)
        Me.gbSource.Controls.Add(Me.lbSourceHeigth)
        Me.gbSource.Controls.Add(Me.lbSourceWidth)
        Me.gbSource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbSource.Location = New System.Drawing.Point(8, 410)
        Me.gbSource.Name = "gbSource"
        Me.gbSource.Size = New System.Drawing.Size(248, 96)
        Me.gbSource.TabIndex = 9
        Me.gbSource.TabStop = False
        Me.gbSource.Text = "Source"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbSource, "Source")
        '
        'cb169
        '
        Me.cb169.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cb169.Location = New System.Drawing.Point(120, 72)
        Me.cb169.Name = "cb169"
        Me.cb169.Size = New System.Drawing.Size(120, 16)
        Me.cb169.TabIndex = 43
        Me.cb169.Text = "16:9"
        '
        'lbSourceLength
        '
        Me.lbSourceLength.Location = New System.Drawing.Point(64, 72)
        Me.lbSourceLength.Name = "lbSourceLength"
        Me.lbSourceLength.Size = New System.Drawing.Size(48, 16)
        Me.lbSourceLength.TabIndex = 42
        Me.lbSourceLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSourceLengthText
        '
        Me.lbSourceLengthText.Location = New System.Drawing.Point(8, 72)
        Me.lbSourceLengthText.Name = "lbSourceLengthText"
        Me.lbSourceLengthText.Size = New System.Drawing.Size(56, 16)
        Me.lbSourceLengthText.TabIndex = 41
        Me.lbSourceLengthText.Text = "Length:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbSourceLengthText, "Length:")
        Me.lbSourceLengthText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lSourceRate
        '
        Me.lSourceRate.Location = New System.Drawing.Point(200, 48)
        Me.lSourceRate.Name = "lSourceRate"
        Me.lSourceRate.Size = New System.Drawing.Size(40, 16)
        Me.lSourceRate.TabIndex = 40
        Me.lSourceRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lSourceRateLabel
        '
        Me.lSourceRateLabel.Location = New System.Drawing.Point(120, 48)
        Me.lSourceRateLabel.Name = "lSourceRateLabel"
        Me.lSourceRateLabel.Size = New System.Drawing.Size(80, 16)
        Me.lSourceRateLabel.TabIndex = 39
        Me.lSourceRateLabel.Text = "Frame Rate:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lSourceRateLabel, "Frame Rate:")
        Me.lSourceRateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSourceFrames
        '
        Me.lblSourceFrames.Location = New System.Drawing.Point(64, 48)
        Me.lblSourceFrames.Name = "lblSourceFrames"
        Me.lblSourceFrames.Size = New System.Drawing.Size(48, 16)
        Me.lblSourceFrames.TabIndex = 38
        Me.lblSourceFrames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSourceFrames
        '
        Me.lbSourceFrames.Location = New System.Drawing.Point(8, 48)
        Me.lbSourceFrames.Name = "lbSourceFrames"
        Me.lbSourceFrames.Size = New System.Drawing.Size(56, 16)
        Me.lbSourceFrames.TabIndex = 37
        Me.lbSourceFrames.Text = "Frames:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbSourceFrames, "Frames:")
        Me.lbSourceFrames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbCrop
        '
        Me.gbCrop.Controls.Add(Me.tbTop)
        Me.gbCrop.Controls.Add(Me.tbRight)
        Me.gbCrop.Controls.Add(Me.tbLeft)
        Me.gbCrop.Controls.Add(Me.tbBottom)
        Me.gbCrop.Controls.Add(Me.lCropHeight)
        Me.gbCrop.Controls.Add(Me.lCropWidth)
        Me.gbCrop.Controls.Add(Me.lbCropHeightText)
        Me.gbCrop.Controls.Add(Me.lbCropWidthText)
        Me.gbCrop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbCrop.Location = New System.Drawing.Point(8, 324)
        Me.gbCrop.Name = "gbCrop"
        Me.gbCrop.Size = New System.Drawing.Size(248, 80)
        Me.gbCrop.TabIndex = 10
        Me.gbCrop.TabStop = False
        Me.gbCrop.Text = "Crop"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbCrop, "Crop")
        '
        'gbBitrate
        '
        Me.gbBitrate.Controls.Add(Me.bSizeContext)
        Me.gbBitrate.Controls.Add(Me.lbTargetLength)
        Me.gbBitrate.Controls.Add(Me.tbSize)
        Me.gbBitrate.Controls.Add(Me.lblAudio)
        Me.gbBitrate.Controls.Add(Me.lbAudioBitrate)
        Me.gbBitrate.Controls.Add(Me.l_BPF)
        Me.gbBitrate.Controls.Add(Me.lblBPF)
        Me.gbBitrate.Controls.Add(Me.lblPercent)
        Me.gbBitrate.Controls.Add(Me.lbPercent)
        Me.gbBitrate.Controls.Add(Me.lblComp)
        Me.gbBitrate.Controls.Add(Me.lbComp)
        Me.gbBitrate.Controls.Add(Me.lbSize)
        Me.gbBitrate.Controls.Add(Me.lbBitrate)
        Me.gbBitrate.Controls.Add(Me.tbBitrate)
        Me.gbBitrate.Controls.Add(Me.lbLength)
        Me.gbBitrate.Controls.Add(Me.lblFiles)
        Me.gbBitrate.Controls.Add(Me.labFiles)
        Me.gbBitrate.Controls.Add(Me.lblOverhead)
        Me.gbBitrate.Controls.Add(Me.labOverhead)
        Me.gbBitrate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbBitrate.Location = New System.Drawing.Point(8, 4)
        Me.gbBitrate.Name = "gbBitrate"
        Me.gbBitrate.Size = New System.Drawing.Size(248, 148)
        Me.gbBitrate.TabIndex = 11
        Me.gbBitrate.TabStop = False
        Me.gbBitrate.Text = "Bitrate"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbBitrate, "Bitrate")
        '
        'bSizeContext
        '
        Me.bSizeContext.ContextMenu = Me.cmSize
        Me.bSizeContext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSizeContext.Location = New System.Drawing.Point(113, 20)
        Me.bSizeContext.Name = "bSizeContext"
        Me.bSizeContext.Size = New System.Drawing.Size(14, 20)
        Me.bSizeContext.TabIndex = 57
        Me.bSizeContext.Text = ">"
        '
        'cmSize
        '
        Me.cmSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mi650, Me.mi700, Me.mi800, Me.miSeperator0, Me.mi2x650, Me.mi2x700, Me.mi2x800, Me.miSeperator1, Me.mi50, Me.mi60, Me.mi70, Me.mi80})
        '
        'mi650
        '
        Me.mi650.Index = 0
        Me.mi650.Text = "650 MB"
        '
        'mi700
        '
        Me.mi700.Index = 1
        Me.mi700.Text = "700 MB"
        '
        'mi800
        '
        Me.mi800.Index = 2
        Me.mi800.Text = "800 MB"
        '
        'miSeperator0
        '
        Me.miSeperator0.Index = 3
        Me.miSeperator0.Text = "-"
        '
        'mi2x650
        '
        Me.mi2x650.Index = 4
        Me.mi2x650.Text = "650 MB x 2"
        '
        'mi2x700
        '
        Me.mi2x700.Index = 5
        Me.mi2x700.Text = "700 MB x 2"
        '
        'mi2x800
        '
        Me.mi2x800.Index = 6
        Me.mi2x800.Text = "800 MB x 2"
        '
        'miSeperator1
        '
        Me.miSeperator1.Index = 7
        Me.miSeperator1.Text = "-"
        '
        'mi50
        '
        Me.mi50.Index = 8
        Me.mi50.Text = "50%"
        '
        'mi60
        '
        Me.mi60.Index = 9
        Me.mi60.Text = "60%"
        '
        'mi70
        '
        Me.mi70.Index = 10
        Me.mi70.Text = "70%"
        '
        'mi80
        '
        Me.mi80.Index = 11
        Me.mi80.Text = "80%"
        '
        'lbTargetLength
        '
        Me.lbTargetLength.Location = New System.Drawing.Point(72, 120)
        Me.lbTargetLength.Name = "lbTargetLength"
        Me.lbTargetLength.Size = New System.Drawing.Size(40, 16)
        Me.lbTargetLength.TabIndex = 56
        Me.lbTargetLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbSize
        '
        Me.tbSize.Location = New System.Drawing.Point(72, 20)
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(40, 20)
        Me.tbSize.TabIndex = 55
        Me.tbSize.Text = ""
        Me.tbSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbSize, "The value can be changed with the page up/page down key")
        '
        'lblAudio
        '
        Me.lblAudio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAudio.Location = New System.Drawing.Point(192, 72)
        Me.lblAudio.Name = "lblAudio"
        Me.lblAudio.Size = New System.Drawing.Size(48, 16)
        Me.lblAudio.TabIndex = 52
        Me.lblAudio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAudioBitrate
        '
        Me.lbAudioBitrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbAudioBitrate.Location = New System.Drawing.Point(128, 72)
        Me.lbAudioBitrate.Name = "lbAudioBitrate"
        Me.lbAudioBitrate.Size = New System.Drawing.Size(64, 16)
        Me.lbAudioBitrate.TabIndex = 51
        Me.lbAudioBitrate.Text = "Audio:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbAudioBitrate, "Audio:")
        Me.lbAudioBitrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'l_BPF
        '
        Me.l_BPF.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.l_BPF.Location = New System.Drawing.Point(8, 72)
        Me.l_BPF.Name = "l_BPF"
        Me.l_BPF.Size = New System.Drawing.Size(64, 16)
        Me.l_BPF.TabIndex = 50
        Me.l_BPF.Text = "BPF:"
        Me.l_BPF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBPF
        '
        Me.lblBPF.BackColor = System.Drawing.SystemColors.Control
        Me.lblBPF.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBPF.Location = New System.Drawing.Point(72, 72)
        Me.lblBPF.Name = "lblBPF"
        Me.lblBPF.Size = New System.Drawing.Size(40, 16)
        Me.lblBPF.TabIndex = 49
        Me.lblBPF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPercent
        '
        Me.lblPercent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPercent.Location = New System.Drawing.Point(192, 48)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(48, 16)
        Me.lblPercent.TabIndex = 48
        Me.lblPercent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lblPercent, "ResAssistantCompTest")
        '
        'lbPercent
        '
        Me.lbPercent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbPercent.Location = New System.Drawing.Point(128, 48)
        Me.lbPercent.Name = "lbPercent"
        Me.lbPercent.Size = New System.Drawing.Size(64, 16)
        Me.lbPercent.TabIndex = 47
        Me.lbPercent.Text = "Percent:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbPercent, "Percent:")
        Me.lbPercent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComp
        '
        Me.lblComp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblComp.Location = New System.Drawing.Point(72, 48)
        Me.lblComp.Name = "lblComp"
        Me.lblComp.Size = New System.Drawing.Size(40, 16)
        Me.lblComp.TabIndex = 46
        Me.lblComp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbComp
        '
        Me.lbComp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbComp.Location = New System.Drawing.Point(8, 48)
        Me.lbComp.Name = "lbComp"
        Me.lbComp.Size = New System.Drawing.Size(64, 16)
        Me.lbComp.TabIndex = 45
        Me.lbComp.Text = "Comp.Test"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbComp, "Comp.Test")
        Me.lbComp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSize
        '
        Me.lbSize.Location = New System.Drawing.Point(8, 24)
        Me.lbSize.Name = "lbSize"
        Me.lbSize.Size = New System.Drawing.Size(64, 16)
        Me.lbSize.TabIndex = 43
        Me.lbSize.Text = "Size:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbSize, "Size:")
        Me.lbSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbBitrate
        '
        Me.lbBitrate.Location = New System.Drawing.Point(128, 24)
        Me.lbBitrate.Name = "lbBitrate"
        Me.lbBitrate.Size = New System.Drawing.Size(64, 16)
        Me.lbBitrate.TabIndex = 42
        Me.lbBitrate.Text = "Bitrate:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbBitrate, "Bitrate:")
        Me.lbBitrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbBitrate
        '
        Me.tbBitrate.Location = New System.Drawing.Point(192, 20)
        Me.tbBitrate.Name = "tbBitrate"
        Me.tbBitrate.Size = New System.Drawing.Size(40, 20)
        Me.tbBitrate.TabIndex = 41
        Me.tbBitrate.Text = ""
        Me.tbBitrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbBitrate, "The value can be changed with the page up/page down key")
        '
        'lbLength
        '
        Me.lbLength.Location = New System.Drawing.Point(8, 120)
        Me.lbLength.Name = "lbLength"
        Me.lbLength.Size = New System.Drawing.Size(64, 16)
        Me.lbLength.TabIndex = 39
        Me.lbLength.Text = "Length:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbLength, "Length:")
        Me.lbLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFiles
        '
        Me.lblFiles.Location = New System.Drawing.Point(72, 96)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(40, 16)
        Me.lblFiles.TabIndex = 38
        Me.lblFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labFiles
        '
        Me.labFiles.Location = New System.Drawing.Point(8, 96)
        Me.labFiles.Name = "labFiles"
        Me.labFiles.Size = New System.Drawing.Size(64, 16)
        Me.labFiles.TabIndex = 37
        Me.labFiles.Text = "Files:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.labFiles, "Files:")
        Me.labFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOverhead
        '
        Me.lblOverhead.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOverhead.Location = New System.Drawing.Point(192, 96)
        Me.lblOverhead.Name = "lblOverhead"
        Me.lblOverhead.Size = New System.Drawing.Size(48, 16)
        Me.lblOverhead.TabIndex = 36
        Me.lblOverhead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labOverhead
        '
        Me.labOverhead.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labOverhead.Location = New System.Drawing.Point(128, 96)
        Me.labOverhead.Name = "labOverhead"
        Me.labOverhead.Size = New System.Drawing.Size(64, 16)
        Me.labOverhead.TabIndex = 35
        Me.labOverhead.Text = "Overhead:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.labOverhead, "Overhead:")
        Me.labOverhead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CalculatorForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(262, 516)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbBitrate)
        Me.Controls.Add(Me.gbCrop)
        Me.Controls.Add(Me.gbSource)
        Me.Controls.Add(Me.gbResize)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CalculatorForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Calculator"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Calculator")
        Me.gbResize.ResumeLayout(False)
        CType(Me.tbResize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSource.ResumeLayout(False)
        Me.gbCrop.ResumeLayout(False)
        Me.gbBitrate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
