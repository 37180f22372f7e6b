Partial Class DecryptForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tbTargetDir As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lTargetDir As System.Windows.Forms.Label
    Friend WithEvents cbDecryptDemuxAudio As System.Windows.Forms.CheckBox
    Friend WithEvents bTargetDir As System.Windows.Forms.Button
    Friend WithEvents bCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lTargetDir = New System.Windows.Forms.Label()
        Me.tbTargetDir = New System.Windows.Forms.TextBox()
        Me.bTargetDir = New System.Windows.Forms.Button()
        Me.cbDecryptDemuxAudio = New System.Windows.Forms.CheckBox()
        Me.bCancel = New System.Windows.Forms.Button()
        Me.bOK = New System.Windows.Forms.Button()
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider()
        Me.SuspendLayout()
        '
        'lTargetDir
        '
        Me.lTargetDir.Location = New System.Drawing.Point(8, 16)
        Me.lTargetDir.Name = "lTargetDir"
        Me.lTargetDir.Size = New System.Drawing.Size(384, 16)
        Me.lTargetDir.TabIndex = 55
        Me.lTargetDir.Text = "Target Directory:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lTargetDir, "Target Directory:")
        '
        'tbTargetDir
        '
        Me.tbTargetDir.Location = New System.Drawing.Point(8, 32)
        Me.tbTargetDir.Name = "tbTargetDir"
        Me.tbTargetDir.Size = New System.Drawing.Size(352, 20)
        Me.tbTargetDir.TabIndex = 54
        Me.tbTargetDir.Text = ""
        '
        'bTargetDir
        '
        Me.bTargetDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bTargetDir.Location = New System.Drawing.Point(368, 32)
        Me.bTargetDir.Name = "bTargetDir"
        Me.bTargetDir.Size = New System.Drawing.Size(24, 23)
        Me.bTargetDir.TabIndex = 53
        Me.bTargetDir.Text = "..."
        '
        'cbDecryptDemuxAudio
        '
        Me.cbDecryptDemuxAudio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbDecryptDemuxAudio.Location = New System.Drawing.Point(8, 64)
        Me.cbDecryptDemuxAudio.Name = "cbDecryptDemuxAudio"
        Me.cbDecryptDemuxAudio.Size = New System.Drawing.Size(384, 16)
        Me.cbDecryptDemuxAudio.TabIndex = 50
        Me.cbDecryptDemuxAudio.Text = "Demux Audio Streams"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbDecryptDemuxAudio, "Demux Audio Streams")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbDecryptDemuxAudio, "ResDecryptDemux")
        '
        'bCancel
        '
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(312, 80)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 51
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(224, 80)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 52
        Me.bOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'DecryptForm
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(400, 110)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.cbDecryptDemuxAudio)
        Me.Controls.Add(Me.bTargetDir)
        Me.Controls.Add(Me.tbTargetDir)
        Me.Controls.Add(Me.lTargetDir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DecryptForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Decrypt"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Decrypt")
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider

End Class
