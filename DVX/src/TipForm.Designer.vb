Partial Public Class TipForm
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lText As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lText = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lText
        '
        Me.lText.BackColor = System.Drawing.SystemColors.Info
        Me.lText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lText.Location = New System.Drawing.Point(0, 0)
        Me.lText.Name = "lText"
        Me.lText.Size = New System.Drawing.Size(152, 136)
        Me.lText.TabIndex = 0
        '
        'TipForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(152, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.lText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "TipForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub

End Class
