Partial Class SettingsAviSynth
    Inherits DVX.SettingsBase

    'Required by the Components Designer
    Private components As System.ComponentModel.IContainer

    'Declaration
    'Form overrides dispose to clean up the component list
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbAviSynthMenu As System.Windows.Forms.GroupBox
    Friend WithEvents ThePropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents TheControlTranslationProvider As DVX.ControlTranslationProvider
    Friend WithEvents bReset As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.gbAviSynthMenu = New System.Windows.Forms.GroupBox
    Me.bReset = New System.Windows.Forms.Button
    Me.ThePropertyGrid = New System.Windows.Forms.PropertyGrid
    Me.TheControlTranslationProvider = New DVX.ControlTranslationProvider
    Me.gbAviSynthMenu.SuspendLayout()
    Me.SuspendLayout()
    '
    'gbAviSynthMenu
    '
    Me.gbAviSynthMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.gbAviSynthMenu.Controls.Add(Me.bReset)
    Me.gbAviSynthMenu.Controls.Add(Me.ThePropertyGrid)
    Me.gbAviSynthMenu.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.gbAviSynthMenu.Location = New System.Drawing.Point(8, 8)
    Me.gbAviSynthMenu.Name = "gbAviSynthMenu"
    Me.gbAviSynthMenu.Size = New System.Drawing.Size(320, 288)
    Me.gbAviSynthMenu.TabIndex = 12
    Me.gbAviSynthMenu.TabStop = False
    Me.gbAviSynthMenu.Text = "Menu in main dialog"
    Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbAviSynthMenu, "Menu in main dialog")
    '
    'bReset
    '
    Me.bReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.bReset.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.bReset.Location = New System.Drawing.Point(232, 256)
    Me.bReset.Name = "bReset"
    Me.bReset.Size = New System.Drawing.Size(80, 24)
    Me.bReset.TabIndex = 8
    Me.bReset.Text = "Reset"
    Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bReset, "Reset")
    Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bReset, "Resets the entire menu to the defaults")
    '
    'ThePropertyGrid
    '
    Me.ThePropertyGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.ThePropertyGrid.CommandsVisibleIfAvailable = True
    Me.ThePropertyGrid.LargeButtons = False
    Me.ThePropertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar
    Me.ThePropertyGrid.Location = New System.Drawing.Point(8, 24)
    Me.ThePropertyGrid.Name = "ThePropertyGrid"
    Me.ThePropertyGrid.Size = New System.Drawing.Size(304, 224)
    Me.ThePropertyGrid.TabIndex = 7
    Me.ThePropertyGrid.Text = "PropertyGrid"
    Me.ThePropertyGrid.ToolbarVisible = False
    Me.ThePropertyGrid.ViewBackColor = System.Drawing.SystemColors.Window
    Me.ThePropertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText
    '
    'SettingsAviSynth
    '
    Me.Controls.Add(Me.gbAviSynthMenu)
    Me.ControlTranslationProvider = Me.TheControlTranslationProvider
    Me.Name = "SettingsAviSynth"
    Me.Size = New System.Drawing.Size(336, 304)
    Me.gbAviSynthMenu.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
