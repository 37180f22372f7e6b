Partial Class TranslationSearchResults
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lb As System.Windows.Forms.ListBox
    Friend WithEvents lEnglish As System.Windows.Forms.Label
    Friend WithEvents lTranslation As System.Windows.Forms.Label
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TranslationSearchResults))
        Me.lb = New System.Windows.Forms.ListBox
        Me.lEnglish = New System.Windows.Forms.Label
        Me.lTranslation = New System.Windows.Forms.Label
        Me.bCancel = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.SuspendLayout()
        '
        'lb
        '
        Me.lb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lb.Location = New System.Drawing.Point(8, 8)
        Me.lb.Name = "lb"
        Me.lb.Size = New System.Drawing.Size(678, 238)
        Me.lb.TabIndex = 0
        '
        'lEnglish
        '
        Me.lEnglish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lEnglish.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lEnglish.Location = New System.Drawing.Point(8, 254)
        Me.lEnglish.Name = "lEnglish"
        Me.lEnglish.Size = New System.Drawing.Size(678, 96)
        Me.lEnglish.TabIndex = 1
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lEnglish, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lEnglish, "")
        '
        'lTranslation
        '
        Me.lTranslation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lTranslation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lTranslation.Location = New System.Drawing.Point(8, 358)
        Me.lTranslation.Name = "lTranslation"
        Me.lTranslation.Size = New System.Drawing.Size(678, 96)
        Me.lTranslation.TabIndex = 2
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lTranslation, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lTranslation, "")
        '
        'bCancel
        '
        Me.bCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(606, 462)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 3
        Me.bCancel.Text = "Cancel"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bCancel, "")
        '
        'bOK
        '
        Me.bOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOK.Enabled = False
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(518, 462)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 4
        Me.bOK.Text = "OK"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOK, "OK")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bOK, "")
        '
        'TranslationSearchResults
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(696, 494)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.lTranslation)
        Me.Controls.Add(Me.lEnglish)
        Me.Controls.Add(Me.lb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "TranslationSearchResults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Results"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Results")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me, "")
        Me.ResumeLayout(False)

    End Sub

End Class
