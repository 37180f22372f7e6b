Partial Public Class SourceFilesForm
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
    Friend WithEvents bnAdd As System.Windows.Forms.Button
    Friend WithEvents bnUp As System.Windows.Forms.Button
    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider
    Friend WithEvents bnDown As System.Windows.Forms.Button
    Friend WithEvents bnDel As System.Windows.Forms.Button
    Friend WithEvents lbFiles As System.Windows.Forms.ListBox
    Friend WithEvents bnOK As System.Windows.Forms.Button
    Friend WithEvents bnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.bnAdd = New System.Windows.Forms.Button
        Me.bnUp = New System.Windows.Forms.Button
        Me.bnDown = New System.Windows.Forms.Button
        Me.bnOK = New System.Windows.Forms.Button
        Me.lbFiles = New System.Windows.Forms.ListBox
        Me.bnDel = New System.Windows.Forms.Button
        Me.bnCancel = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'bnAdd
        '
        Me.bnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnAdd.Location = New System.Drawing.Point(376, 8)
        Me.bnAdd.Name = "bnAdd"
        Me.bnAdd.Size = New System.Drawing.Size(88, 24)
        Me.bnAdd.TabIndex = 1
        Me.bnAdd.Text = "Add"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnAdd, "Add")
        '
        'bnUp
        '
        Me.bnUp.Enabled = False
        Me.bnUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnUp.Location = New System.Drawing.Point(376, 96)
        Me.bnUp.Name = "bnUp"
        Me.bnUp.Size = New System.Drawing.Size(88, 24)
        Me.bnUp.TabIndex = 2
        Me.bnUp.Text = "Up"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnUp, "Up")
        '
        'bnDown
        '
        Me.bnDown.Enabled = False
        Me.bnDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnDown.Location = New System.Drawing.Point(376, 128)
        Me.bnDown.Name = "bnDown"
        Me.bnDown.Size = New System.Drawing.Size(88, 24)
        Me.bnDown.TabIndex = 3
        Me.bnDown.Text = "Down"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnDown, "Down")
        '
        'bnOK
        '
        Me.bnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnOK.Location = New System.Drawing.Point(376, 216)
        Me.bnOK.Name = "bnOK"
        Me.bnOK.Size = New System.Drawing.Size(88, 24)
        Me.bnOK.TabIndex = 4
        Me.bnOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnOK, "OK")
        '
        'lbFiles
        '
        Me.lbFiles.Location = New System.Drawing.Point(8, 12)
        Me.lbFiles.Name = "lbFiles"
        Me.lbFiles.Size = New System.Drawing.Size(360, 225)
        Me.lbFiles.TabIndex = 5
        '
        'bnDel
        '
        Me.bnDel.Enabled = False
        Me.bnDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnDel.Location = New System.Drawing.Point(376, 40)
        Me.bnDel.Name = "bnDel"
        Me.bnDel.Size = New System.Drawing.Size(88, 24)
        Me.bnDel.TabIndex = 6
        Me.bnDel.Text = "Delete"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnDel, "Delete")
        '
        'bnCancel
        '
        Me.bnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnCancel.Location = New System.Drawing.Point(376, 184)
        Me.bnCancel.Name = "bnCancel"
        Me.bnCancel.Size = New System.Drawing.Size(88, 24)
        Me.bnCancel.TabIndex = 7
        Me.bnCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnCancel, "Cancel")
        '
        'SourceFilesForm
        '
        Me.AcceptButton = Me.bnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bnCancel
        Me.ClientSize = New System.Drawing.Size(474, 248)
        Me.Controls.Add(Me.bnCancel)
        Me.Controls.Add(Me.bnDel)
        Me.Controls.Add(Me.lbFiles)
        Me.Controls.Add(Me.bnOK)
        Me.Controls.Add(Me.bnDown)
        Me.Controls.Add(Me.bnUp)
        Me.Controls.Add(Me.bnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SourceFilesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Source Files"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Source Files")
        Me.ResumeLayout(False)

    End Sub

End Class
