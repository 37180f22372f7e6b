Partial Class XviDForm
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

    Friend WithEvents bnCancel As System.Windows.Forms.Button
    Friend WithEvents bnOK As System.Windows.Forms.Button
    Friend WithEvents cbChromaMotion As System.Windows.Forms.CheckBox
    Friend WithEvents lbQType As System.Windows.Forms.Label
    Friend WithEvents lbVHQ As System.Windows.Forms.Label
    Friend WithEvents lbIFrames As System.Windows.Forms.Label
    Friend WithEvents cbIFrames As System.Windows.Forms.ComboBox
    Friend WithEvents cbVHQ As System.Windows.Forms.ComboBox
    Friend WithEvents gbXviD As System.Windows.Forms.GroupBox
    Friend WithEvents lXviDBFrames As System.Windows.Forms.Label
    Friend WithEvents cbQType As System.Windows.Forms.ComboBox
    Friend WithEvents cbBFrames As System.Windows.Forms.ComboBox
    Friend WithEvents cbXviDPasses As System.Windows.Forms.ComboBox
    Friend WithEvents lXviDPasses As System.Windows.Forms.Label
    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.bnCancel = New System.Windows.Forms.Button
        Me.bnOK = New System.Windows.Forms.Button
        Me.gbXviD = New System.Windows.Forms.GroupBox
        Me.lXviDPasses = New System.Windows.Forms.Label
        Me.cbXviDPasses = New System.Windows.Forms.ComboBox
        Me.cbIFrames = New System.Windows.Forms.ComboBox
        Me.cbVHQ = New System.Windows.Forms.ComboBox
        Me.lbVHQ = New System.Windows.Forms.Label
        Me.cbQType = New System.Windows.Forms.ComboBox
        Me.lbQType = New System.Windows.Forms.Label
        Me.lXviDBFrames = New System.Windows.Forms.Label
        Me.cbBFrames = New System.Windows.Forms.ComboBox
        Me.cbChromaMotion = New System.Windows.Forms.CheckBox
        Me.lbIFrames = New System.Windows.Forms.Label
        Me.ControlTranslationProvider1 = New ControlTranslationProvider
        Me.gbXviD.SuspendLayout()
        Me.SuspendLayout()
        '
        'bnCancel
        '
        Me.bnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnCancel.Location = New System.Drawing.Point(200, 232)
        Me.bnCancel.Name = "bnCancel"
        Me.bnCancel.Size = New System.Drawing.Size(80, 24)
        Me.bnCancel.TabIndex = 0
        Me.bnCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnCancel, "Cancel")
        '
        'bnOK
        '
        Me.bnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bnOK.Location = New System.Drawing.Point(112, 232)
        Me.bnOK.Name = "bnOK"
        Me.bnOK.Size = New System.Drawing.Size(80, 24)
        Me.bnOK.TabIndex = 1
        Me.bnOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bnOK, "OK")
        '
        'gbXviD
        '
        Me.gbXviD.Controls.Add(Me.lXviDPasses)
        Me.gbXviD.Controls.Add(Me.cbXviDPasses)
        Me.gbXviD.Controls.Add(Me.cbIFrames)
        Me.gbXviD.Controls.Add(Me.cbVHQ)
        Me.gbXviD.Controls.Add(Me.lbVHQ)
        Me.gbXviD.Controls.Add(Me.cbQType)
        Me.gbXviD.Controls.Add(Me.lbQType)
        Me.gbXviD.Controls.Add(Me.lXviDBFrames)
        Me.gbXviD.Controls.Add(Me.cbBFrames)
        Me.gbXviD.Controls.Add(Me.cbChromaMotion)
        Me.gbXviD.Controls.Add(Me.lbIFrames)
        Me.gbXviD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbXviD.Location = New System.Drawing.Point(8, 8)
        Me.gbXviD.Name = "gbXviD"
        Me.gbXviD.Size = New System.Drawing.Size(272, 216)
        Me.gbXviD.TabIndex = 2
        Me.gbXviD.TabStop = False
        Me.gbXviD.Text = "XviD"
        Me.gbXviD.Visible = False
        '
        'lXviDPasses
        '
        Me.lXviDPasses.Location = New System.Drawing.Point(16, 29)
        Me.lXviDPasses.Name = "lXviDPasses"
        Me.lXviDPasses.Size = New System.Drawing.Size(120, 16)
        Me.lXviDPasses.TabIndex = 10
        Me.lXviDPasses.Text = "Passes:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lXviDPasses, "Passes:")
        '
        'cbXviDPasses
        '
        Me.cbXviDPasses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbXviDPasses.Items.AddRange(New Object() {"1", "2"})
        Me.cbXviDPasses.Location = New System.Drawing.Point(136, 24)
        Me.cbXviDPasses.Name = "cbXviDPasses"
        Me.cbXviDPasses.Size = New System.Drawing.Size(120, 21)
        Me.cbXviDPasses.TabIndex = 9
        '
        'cbIFrames
        '
        Me.cbIFrames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIFrames.Items.AddRange(New Object() {"50", "100", "150", "200", "240", "250", "300"})
        Me.cbIFrames.Location = New System.Drawing.Point(184, 176)
        Me.cbIFrames.Name = "cbIFrames"
        Me.cbIFrames.Size = New System.Drawing.Size(64, 21)
        Me.cbIFrames.TabIndex = 8
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbIFrames, "ResKeyframes")
        '
        'cbVHQ
        '
        Me.cbVHQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVHQ.Items.AddRange(New Object() {"0 - Off", "1 - Mode Decision", "2 - Limited Search", "3 - Medium Search", "4 - Wide Search"})
        Me.cbVHQ.Location = New System.Drawing.Point(136, 88)
        Me.cbVHQ.Name = "cbVHQ"
        Me.cbVHQ.Size = New System.Drawing.Size(120, 21)
        Me.cbVHQ.TabIndex = 6
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbVHQ, "ResVHQ")
        '
        'lbVHQ
        '
        Me.lbVHQ.Location = New System.Drawing.Point(16, 93)
        Me.lbVHQ.Name = "lbVHQ"
        Me.lbVHQ.Size = New System.Drawing.Size(120, 16)
        Me.lbVHQ.TabIndex = 5
        Me.lbVHQ.Text = "VHQ Mode:"
        '
        'cbQType
        '
        Me.cbQType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbQType.Items.AddRange(New Object() {"H.263", "MPEG", "MPEG-Custom"})
        Me.cbQType.Location = New System.Drawing.Point(136, 56)
        Me.cbQType.Name = "cbQType"
        Me.cbQType.Size = New System.Drawing.Size(120, 21)
        Me.cbQType.TabIndex = 4
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbQType, "ResQuantType")
        '
        'lbQType
        '
        Me.lbQType.Location = New System.Drawing.Point(16, 61)
        Me.lbQType.Name = "lbQType"
        Me.lbQType.Size = New System.Drawing.Size(120, 16)
        Me.lbQType.TabIndex = 3
        Me.lbQType.Text = "Quantization Type:"
        '
        'lXviDBFrames
        '
        Me.lXviDBFrames.Location = New System.Drawing.Point(16, 123)
        Me.lXviDBFrames.Name = "lXviDBFrames"
        Me.lXviDBFrames.Size = New System.Drawing.Size(120, 16)
        Me.lXviDBFrames.TabIndex = 2
        Me.lXviDBFrames.Text = "B-Frames:"
        '
        'cbBFrames
        '
        Me.cbBFrames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBFrames.Location = New System.Drawing.Point(136, 120)
        Me.cbBFrames.Name = "cbBFrames"
        Me.cbBFrames.Size = New System.Drawing.Size(120, 21)
        Me.cbBFrames.TabIndex = 1
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbBFrames, "ResXviDBFrames")
        '
        'cbChromaMotion
        '
        Me.cbChromaMotion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbChromaMotion.Location = New System.Drawing.Point(16, 152)
        Me.cbChromaMotion.Name = "cbChromaMotion"
        Me.cbChromaMotion.Size = New System.Drawing.Size(240, 16)
        Me.cbChromaMotion.TabIndex = 0
        Me.cbChromaMotion.Text = "Chroma Motion"
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbChromaMotion, "ResChromaMotion")
        '
        'lbIFrames
        '
        Me.lbIFrames.Location = New System.Drawing.Point(16, 181)
        Me.lbIFrames.Name = "lbIFrames"
        Me.lbIFrames.Size = New System.Drawing.Size(168, 16)
        Me.lbIFrames.TabIndex = 7
        Me.lbIFrames.Text = "Maximum I Frame Interval:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbIFrames, "Maximum I Frame Interval:")
        '
        'XviDForm
        '
        Me.AcceptButton = Me.bnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bnCancel
        Me.ClientSize = New System.Drawing.Size(286, 266)
        Me.Controls.Add(Me.bnOK)
        Me.Controls.Add(Me.bnCancel)
        Me.Controls.Add(Me.gbXviD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XviDForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "XviD"
        Me.gbXviD.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
