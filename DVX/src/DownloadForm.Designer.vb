Partial Class DownloadForm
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

    Friend WithEvents TheProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents TheControlTranslationProvider As DVX.ControlTranslationProvider
    Friend WithEvents lStatus As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TheProgressBar = New System.Windows.Forms.ProgressBar
        Me.bCancel = New System.Windows.Forms.Button
        Me.TheControlTranslationProvider = New DVX.ControlTranslationProvider
        Me.lStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TheProgressBar
        '
        Me.TheProgressBar.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.TheProgressBar.Location = New System.Drawing.Point(8, 8)
        Me.TheProgressBar.Name = "TheProgressBar"
        Me.TheProgressBar.Size = New System.Drawing.Size(320, 16)
        Me.TheProgressBar.TabIndex = 0
        '
        'bCancel
        '
        Me.bCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(248, 30)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 1
        Me.bCancel.Text = "Cancel"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'lStatus
        '
        Me.lStatus.Anchor = (System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right))
        Me.lStatus.Location = New System.Drawing.Point(8, 34)
        Me.lStatus.Name = "lStatus"
        Me.lStatus.Size = New System.Drawing.Size(232, 16)
        Me.lStatus.TabIndex = 2
        '
        'DownloadForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(336, 64)
        Me.Controls.Add(Me.lStatus)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.TheProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DownloadForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
