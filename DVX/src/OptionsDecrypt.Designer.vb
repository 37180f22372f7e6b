Partial Class OptionsDecrypt
	Inherits DVX.SettingsBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbCreateTargetDirAuto As System.Windows.Forms.CheckBox
    Friend WithEvents bDefaultTargetDir As System.Windows.Forms.Button
    Friend WithEvents lDefaultTargetDir As System.Windows.Forms.Label
    Friend WithEvents tbDefaultTargetDir As System.Windows.Forms.TextBox
    Friend WithEvents cbShowDialog As System.Windows.Forms.CheckBox
    Friend WithEvents cbDemuxAudio As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbCreateTargetDirAuto = New System.Windows.Forms.CheckBox
        Me.bDefaultTargetDir = New System.Windows.Forms.Button
        Me.lDefaultTargetDir = New System.Windows.Forms.Label
        Me.tbDefaultTargetDir = New System.Windows.Forms.TextBox
        Me.cbShowDialog = New System.Windows.Forms.CheckBox
        Me.cbDemuxAudio = New System.Windows.Forms.CheckBox
        Me.cbStartAuto = New System.Windows.Forms.CheckBox
        Me.ControlFieldBindingProvider1 = New DVX.ControlFieldBindingProvider
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'cbCreateTargetDirAuto
        '
        Me.cbCreateTargetDirAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbCreateTargetDirAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbCreateTargetDirAuto.Location = New System.Drawing.Point(8, 48)
        Me.cbCreateTargetDirAuto.Name = "cbCreateTargetDirAuto"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbCreateTargetDirAuto, "DecryptCreateTargetDirAuto")
        Me.cbCreateTargetDirAuto.Size = New System.Drawing.Size(192, 16)
        Me.cbCreateTargetDirAuto.TabIndex = 62
        Me.cbCreateTargetDirAuto.Text = "Create target directory automatically"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbCreateTargetDirAuto, "Create target directory automatically")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbCreateTargetDirAuto, "ResCreateDecryptDirAutomatically")
        '
        'bDefaultTargetDir
        '
        Me.bDefaultTargetDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bDefaultTargetDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDefaultTargetDir.Location = New System.Drawing.Point(176, 152)
        Me.bDefaultTargetDir.Name = "bDefaultTargetDir"
        Me.bDefaultTargetDir.Size = New System.Drawing.Size(24, 21)
        Me.bDefaultTargetDir.TabIndex = 61
        Me.bDefaultTargetDir.Text = "..."
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bDefaultTargetDir, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bDefaultTargetDir, "")
        '
        'lDefaultTargetDir
        '
        Me.lDefaultTargetDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lDefaultTargetDir.Location = New System.Drawing.Point(8, 136)
        Me.lDefaultTargetDir.Name = "lDefaultTargetDir"
        Me.lDefaultTargetDir.Size = New System.Drawing.Size(192, 16)
        Me.lDefaultTargetDir.TabIndex = 60
        Me.lDefaultTargetDir.Text = "Default Target Directory:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lDefaultTargetDir, "Default Target Directory:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lDefaultTargetDir, "")
        '
        'tbDefaultTargetDir
        '
        Me.tbDefaultTargetDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDefaultTargetDir.Location = New System.Drawing.Point(8, 152)
        Me.tbDefaultTargetDir.Name = "tbDefaultTargetDir"
        Me.ControlFieldBindingProvider1.SetSetting(Me.tbDefaultTargetDir, "DecryptDefaultTargetDir")
        Me.tbDefaultTargetDir.Size = New System.Drawing.Size(160, 20)
        Me.tbDefaultTargetDir.TabIndex = 59
        Me.tbDefaultTargetDir.Text = ""
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.tbDefaultTargetDir, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbDefaultTargetDir, "ResDecryptDefaultDir")
        '
        'cbShowDialog
        '
        Me.cbShowDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbShowDialog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbShowDialog.Location = New System.Drawing.Point(8, 8)
        Me.cbShowDialog.Name = "cbShowDialog"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbShowDialog, "DecryptShowDialog")
        Me.cbShowDialog.Size = New System.Drawing.Size(192, 16)
        Me.cbShowDialog.TabIndex = 58
        Me.cbShowDialog.Text = "Show this dialog before execution"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbShowDialog, "Show this dialog before execution")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbShowDialog, "")
        '
        'cbDemuxAudio
        '
        Me.cbDemuxAudio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDemuxAudio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbDemuxAudio.Location = New System.Drawing.Point(8, 96)
        Me.cbDemuxAudio.Name = "cbDemuxAudio"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbDemuxAudio, "DecryptDemuxAudio")
        Me.cbDemuxAudio.Size = New System.Drawing.Size(192, 16)
        Me.cbDemuxAudio.TabIndex = 57
        Me.cbDemuxAudio.Text = "Demux Audio Streams"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbDemuxAudio, "Demux Audio Streams")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbDemuxAudio, "ResDecryptDemux")
        '
        'cbStartAuto
        '
        Me.cbStartAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbStartAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbStartAuto.Location = New System.Drawing.Point(8, 72)
        Me.cbStartAuto.Name = "cbStartAuto"
        Me.ControlFieldBindingProvider1.SetSetting(Me.cbStartAuto, "DecryptStartAuto")
        Me.cbStartAuto.Size = New System.Drawing.Size(192, 16)
        Me.cbStartAuto.TabIndex = 56
        Me.cbStartAuto.Text = "Start Decrypting Automatically"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbStartAuto, "Start Decrypting Automatically")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbStartAuto, "ResStartDecryptAutomatically")
        '
        'ControlFieldBindingProvider1
        '
        Me.ControlFieldBindingProvider1.BindingType = GetType(DVX.DVXProject)
        Me.ControlFieldBindingProvider = Me.ControlFieldBindingProvider1
        '
        'OptionsDecrypt
        '
        Me.Controls.Add(Me.cbCreateTargetDirAuto)
        Me.Controls.Add(Me.bDefaultTargetDir)
        Me.Controls.Add(Me.lDefaultTargetDir)
        Me.Controls.Add(Me.tbDefaultTargetDir)
        Me.Controls.Add(Me.cbShowDialog)
        Me.Controls.Add(Me.cbDemuxAudio)
        Me.Controls.Add(Me.cbStartAuto)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsDecrypt"
        Me.Size = New System.Drawing.Size(208, 184)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbStartAuto As System.Windows.Forms.CheckBox
    Public WithEvents ControlFieldBindingProvider1 As DVX.ControlFieldBindingProvider
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider

End Class
