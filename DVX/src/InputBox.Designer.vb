Partial Class InputBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tbInput As System.Windows.Forms.TextBox
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents lbPrompt As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbPrompt = New System.Windows.Forms.Label
        Me.tbInput = New System.Windows.Forms.TextBox
        Me.bCancel = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'lbPrompt
        '
        Me.lbPrompt.Location = New System.Drawing.Point(8, 8)
        Me.lbPrompt.Name = "lbPrompt"
        Me.lbPrompt.Size = New System.Drawing.Size(272, 32)
        Me.lbPrompt.TabIndex = 0
        Me.lbPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbInput
        '
        Me.tbInput.Location = New System.Drawing.Point(8, 40)
        Me.tbInput.Name = "tbInput"
        Me.tbInput.Size = New System.Drawing.Size(272, 20)
        Me.tbInput.TabIndex = 1
        Me.tbInput.Text = ""
        '
        'bCancel
        '
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bCancel.Location = New System.Drawing.Point(200, 72)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 2
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.Enabled = False
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bOK.Location = New System.Drawing.Point(112, 72)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 3
        Me.bOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'InputBox
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(288, 104)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.tbInput)
        Me.Controls.Add(Me.lbPrompt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
