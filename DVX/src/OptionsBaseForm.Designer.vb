Partial Class OptionsBaseForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents tvSettings As System.Windows.Forms.TreeView
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    Public WithEvents gbControls As System.Windows.Forms.GroupBox
    Protected WithEvents bOK As System.Windows.Forms.Button
    Protected WithEvents bHelp As System.Windows.Forms.Button
    Protected WithEvents bCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bCancel = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.bHelp = New System.Windows.Forms.Button
        Me.tvSettings = New System.Windows.Forms.TreeView
        Me.gbControls = New System.Windows.Forms.GroupBox
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'bCancel
        '
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(356, 368)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 38
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(268, 368)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 39
        Me.bOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'bHelp
        '
        Me.bHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bHelp.Location = New System.Drawing.Point(444, 368)
        Me.bHelp.Name = "bHelp"
        Me.bHelp.Size = New System.Drawing.Size(80, 24)
        Me.bHelp.TabIndex = 42
        Me.bHelp.Text = "Help"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bHelp, "Help")
        '
        'tvSettings
        '
        Me.tvSettings.FullRowSelect = True
        Me.tvSettings.HideSelection = False
        Me.tvSettings.ImageIndex = -1
        Me.tvSettings.Location = New System.Drawing.Point(8, 16)
        Me.tvSettings.Name = "tvSettings"
        Me.tvSettings.Scrollable = False
        Me.tvSettings.SelectedImageIndex = -1
        Me.tvSettings.Size = New System.Drawing.Size(120, 344)
        Me.tvSettings.Sorted = True
        Me.tvSettings.TabIndex = 47
        '
        'gbControls
        '
        Me.gbControls.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbControls.Location = New System.Drawing.Point(136, 8)
        Me.gbControls.Name = "gbControls"
        Me.gbControls.Size = New System.Drawing.Size(388, 352)
        Me.gbControls.TabIndex = 50
        Me.gbControls.TabStop = False
        '
        'OptionsBaseForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(530, 400)
        Me.Controls.Add(Me.gbControls)
        Me.Controls.Add(Me.tvSettings)
        Me.Controls.Add(Me.bHelp)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsBaseForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
