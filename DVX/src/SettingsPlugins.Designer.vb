Partial Class SettingsPlugins

    'UserControl1 overrides dispose to clean up the component list.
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

    Friend WithEvents gbPlugins As System.Windows.Forms.GroupBox

    Friend WithEvents clbPlugins As System.Windows.Forms.CheckedListBox
    Friend WithEvents ControlTranslationProvider1 As ControlTranslationProvider
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lVersion As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lStatus As System.Windows.Forms.Label
    Friend WithEvents lDescription As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbPlugins = New System.Windows.Forms.GroupBox
        Me.lDescription = New System.Windows.Forms.Label
        Me.clbPlugins = New System.Windows.Forms.CheckedListBox
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.Label1 = New System.Windows.Forms.Label
        Me.lName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lVersion = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lStatus = New System.Windows.Forms.Label
        Me.gbPlugins.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPlugins
        '
        Me.gbPlugins.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbPlugins.Controls.Add(Me.lDescription)
        Me.gbPlugins.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPlugins.Location = New System.Drawing.Point(184, 64)
        Me.gbPlugins.Name = "gbPlugins"
        Me.gbPlugins.Size = New System.Drawing.Size(288, 296)
        Me.gbPlugins.TabIndex = 3
        Me.gbPlugins.TabStop = False
        Me.gbPlugins.Text = "Description"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbPlugins, "Description")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.gbPlugins, "")
        '
        'lDescription
        '
        Me.lDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lDescription.Location = New System.Drawing.Point(8, 24)
        Me.lDescription.Name = "lDescription"
        Me.lDescription.Size = New System.Drawing.Size(272, 256)
        Me.lDescription.TabIndex = 0
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lDescription, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lDescription, "")
        '
        'clbPlugins
        '
        Me.clbPlugins.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.clbPlugins.Location = New System.Drawing.Point(8, 8)
        Me.clbPlugins.Name = "clbPlugins"
        Me.clbPlugins.Size = New System.Drawing.Size(168, 349)
        Me.clbPlugins.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(192, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Name:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.Label1, "Name:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.Label1, "")
        '
        'lName
        '
        Me.lName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lName.Location = New System.Drawing.Point(296, 8)
        Me.lName.Name = "lName"
        Me.lName.Size = New System.Drawing.Size(176, 16)
        Me.lName.TabIndex = 5
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lName, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lName, "")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(192, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Version:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.Label2, "Version:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.Label2, "")
        '
        'lVersion
        '
        Me.lVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lVersion.Location = New System.Drawing.Point(296, 24)
        Me.lVersion.Name = "lVersion"
        Me.lVersion.Size = New System.Drawing.Size(176, 16)
        Me.lVersion.TabIndex = 7
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lVersion, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lVersion, "")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(192, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Status:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.Label4, "Status:")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.Label4, "")
        '
        'lStatus
        '
        Me.lStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lStatus.Location = New System.Drawing.Point(296, 40)
        Me.lStatus.Name = "lStatus"
        Me.lStatus.Size = New System.Drawing.Size(176, 16)
        Me.lStatus.TabIndex = 9
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lStatus, "")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.lStatus, "")
        '
        'SettingsPlugins
        '
        Me.Controls.Add(Me.lStatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lVersion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbPlugins)
        Me.Controls.Add(Me.clbPlugins)
        Me.ControlTranslationProvider = Me.ControlTranslationProvider1
        Me.Name = "SettingsPlugins"
        Me.Size = New System.Drawing.Size(480, 368)
        Me.gbPlugins.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
