Partial Class EncodeConfirmForm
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tb As System.Windows.Forms.TextBox
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    Friend WithEvents bConfirm As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tb = New System.Windows.Forms.TextBox
        Me.bConfirm = New System.Windows.Forms.Button
        Me.bCancel = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'tb
        '
        Me.tb.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)))
        Me.tb.Location = New System.Drawing.Point(8, 8)
        Me.tb.Multiline = True
        Me.tb.Name = "tb"
        Me.tb.ReadOnly = True
        Me.tb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb.Size = New System.Drawing.Size(502, 432)
        Me.tb.TabIndex = 0
        Me.tb.Text = ""
        '
        'bConfirm
        '
        Me.bConfirm.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.bConfirm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bConfirm.Location = New System.Drawing.Point(344, 448)
        Me.bConfirm.Name = "bConfirm"
        Me.bConfirm.Size = New System.Drawing.Size(80, 24)
        Me.bConfirm.TabIndex = 1
        Me.bConfirm.Text = "Start"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bConfirm, "Start")
        '
        'bCancel
        '
        Me.bCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(430, 448)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 2
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'EncodeConfirmForm
        '
        Me.AcceptButton = Me.bConfirm
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(522, 480)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.bConfirm)
        Me.Controls.Add(Me.tb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EncodeConfirmForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parameters"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Parameters")
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
