Partial Class OptionsChapters
    Inherits DVX.SettingsBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents bImport As System.Windows.Forms.Button
    Friend WithEvents dgChapters As System.Windows.Forms.DataGrid

    Friend WithEvents bOpen As System.Windows.Forms.Button

    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bImport = New System.Windows.Forms.Button
        Me.dgChapters = New System.Windows.Forms.DataGrid
        Me.bOpen = New System.Windows.Forms.Button
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        CType(Me.dgChapters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bImport
        '
        Me.bImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bImport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bImport.Location = New System.Drawing.Point(8, 184)
        Me.bImport.Name = "bImport"
        Me.bImport.Size = New System.Drawing.Size(224, 24)
        Me.bImport.TabIndex = 5
        Me.bImport.Text = "Import from clipboard"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bImport, "Import from clipboard")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bImport, "ResImportChapters")
        '
        'dgChapters
        '
        Me.dgChapters.AllowSorting = False
        Me.dgChapters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgChapters.CaptionVisible = False
        Me.dgChapters.DataMember = ""
        Me.dgChapters.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgChapters.Location = New System.Drawing.Point(8, 8)
        Me.dgChapters.Name = "dgChapters"
        Me.dgChapters.Size = New System.Drawing.Size(312, 168)
        Me.dgChapters.TabIndex = 3
        '
        'bOpen
        '
        Me.bOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOpen.Location = New System.Drawing.Point(240, 184)
        Me.bOpen.Name = "bOpen"
        Me.bOpen.Size = New System.Drawing.Size(80, 24)
        Me.bOpen.TabIndex = 4
        Me.bOpen.Text = "Open..."
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bOpen, "Open...")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.bOpen, "ResOpenChapters")
        '
        'OptionsChapters
        '
        Me.Controls.Add(Me.bImport)
        Me.Controls.Add(Me.dgChapters)
        Me.Controls.Add(Me.bOpen)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "OptionsChapters"
        Me.Size = New System.Drawing.Size(328, 216)
        CType(Me.dgChapters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
