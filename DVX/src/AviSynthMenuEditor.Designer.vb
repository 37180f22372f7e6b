Imports System.Resources

Partial Class AviSynthMenuEditor
#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents bMacro As System.Windows.Forms.Button
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbValue As System.Windows.Forms.TextBox
    Friend WithEvents lValue As System.Windows.Forms.Label
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AviSynthMenuEditor))
        Me.bCancel = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.tbName = New System.Windows.Forms.TextBox
        Me.tbValue = New System.Windows.Forms.TextBox
        Me.labName = New System.Windows.Forms.Label
        Me.lValue = New System.Windows.Forms.Label
        Me.bMacro = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New ControlTranslationProvider
        Me.SuspendLayout()
        '
        'bCancel
        '
        Me.bCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(352, 296)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 0
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(264, 296)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 1
        Me.bOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'tbName
        '
        Me.tbName.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.tbName.Location = New System.Drawing.Point(64, 8)
        Me.tbName.Name = "tbName"
        Me.tbName.Size = New System.Drawing.Size(368, 20)
        Me.tbName.TabIndex = 2
        Me.tbName.Text = ""
        '
        'tbValue
        '
        Me.tbValue.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.tbValue.HideSelection = False
        Me.tbValue.Location = New System.Drawing.Point(64, 40)
        Me.tbValue.Multiline = True
        Me.tbValue.Name = "tbValue"
        Me.tbValue.Size = New System.Drawing.Size(368, 248)
        Me.tbValue.TabIndex = 3
        Me.tbValue.Text = ""
        '
        'labName
        '
        Me.labName.Location = New System.Drawing.Point(8, 9)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(48, 16)
        Me.labName.TabIndex = 4
        Me.labName.Text = "Name"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.labName, "Name")
        '
        'lValue
        '
        Me.lValue.Location = New System.Drawing.Point(8, 40)
        Me.lValue.Name = "lValue"
        Me.lValue.Size = New System.Drawing.Size(56, 16)
        Me.lValue.TabIndex = 5
        Me.lValue.Text = "Value"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lValue, "Value")
        '
        'bMacro
        '
        Me.bMacro.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.bMacro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bMacro.Location = New System.Drawing.Point(64, 296)
        Me.bMacro.Name = "bMacro"
        Me.bMacro.Size = New System.Drawing.Size(24, 24)
        Me.bMacro.TabIndex = 8
        Me.bMacro.Text = "%"
        '
        'AviSynthMenuEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(440, 326)
        Me.Controls.Add(Me.bMacro)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.lValue)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.tbName)
        Me.Controls.Add(Me.tbValue)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AviSynthMenuEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AviSynth Menu"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "AviSynth Menu")
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
