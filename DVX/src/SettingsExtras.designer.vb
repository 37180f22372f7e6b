Partial Class SettingsExtras
    Inherits SettingsBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbCDRDAO = New System.Windows.Forms.GroupBox
        Me.bSimulate = New System.Windows.Forms.Button
        Me.cbDrivers = New System.Windows.Forms.ComboBox
        Me.lDrivers = New System.Windows.Forms.Label
        Me.lDrives = New System.Windows.Forms.Label
        Me.cbDrives = New System.Windows.Forms.ComboBox
        Me.gbNero = New System.Windows.Forms.GroupBox
        Me.lNeroDrivename = New System.Windows.Forms.Label
        Me.cbNeroDrivename = New System.Windows.Forms.ComboBox
        Me.gbExternalPreview = New System.Windows.Forms.GroupBox
        Me.bExternalPreview = New System.Windows.Forms.Button
        Me.tbExternalPreview = New System.Windows.Forms.TextBox
        Me.TheControlFieldBindingProvider = New ControlFieldBindingProvider
        Me.TheControlTranslationProvider = New ControlTranslationProvider
        Me.gbCDRDAO.SuspendLayout()
        Me.gbNero.SuspendLayout()
        Me.gbExternalPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCDRDAO
        '
        Me.gbCDRDAO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCDRDAO.Controls.Add(Me.bSimulate)
        Me.gbCDRDAO.Controls.Add(Me.cbDrivers)
        Me.gbCDRDAO.Controls.Add(Me.lDrivers)
        Me.gbCDRDAO.Controls.Add(Me.lDrives)
        Me.gbCDRDAO.Controls.Add(Me.cbDrives)
        Me.gbCDRDAO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbCDRDAO.Location = New System.Drawing.Point(8, 8)
        Me.gbCDRDAO.Name = "gbCDRDAO"
        Me.gbCDRDAO.Size = New System.Drawing.Size(472, 112)
        Me.gbCDRDAO.TabIndex = 50
        Me.gbCDRDAO.TabStop = False
        Me.gbCDRDAO.Text = "CDRDAO"
        '
        'bSimulate
        '
        Me.bSimulate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSimulate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSimulate.Location = New System.Drawing.Point(96, 80)
        Me.bSimulate.Name = "bSimulate"
        Me.bSimulate.Size = New System.Drawing.Size(328, 24)
        Me.bSimulate.TabIndex = 9
        Me.bSimulate.Text = "Simulate Burning Process"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bSimulate, "Simulate Burning Process")
        '
        'cbDrivers
        '
        Me.cbDrivers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDrivers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDrivers.Location = New System.Drawing.Point(96, 52)
        Me.cbDrivers.MaxDropDownItems = 20
        Me.cbDrivers.Name = "cbDrivers"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbDrivers, "CDDriver")
        Me.cbDrivers.Size = New System.Drawing.Size(328, 21)
        Me.cbDrivers.TabIndex = 8
        '
        'lDrivers
        '
        Me.lDrivers.Location = New System.Drawing.Point(16, 56)
        Me.lDrivers.Name = "lDrivers"
        Me.lDrivers.Size = New System.Drawing.Size(80, 16)
        Me.lDrivers.TabIndex = 7
        Me.lDrivers.Text = "Driver:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lDrivers, "Driver:")
        '
        'lDrives
        '
        Me.lDrives.Location = New System.Drawing.Point(16, 24)
        Me.lDrives.Name = "lDrives"
        Me.lDrives.Size = New System.Drawing.Size(80, 16)
        Me.lDrives.TabIndex = 6
        Me.lDrives.Text = "Burner:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lDrives, "Burner:")
        '
        'cbDrives
        '
        Me.cbDrives.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDrives.Location = New System.Drawing.Point(96, 20)
        Me.cbDrives.MaxDropDownItems = 20
        Me.cbDrives.Name = "cbDrives"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbDrives, "CDDrive")
        Me.cbDrives.Size = New System.Drawing.Size(328, 21)
        Me.cbDrives.TabIndex = 5
        '
        'gbNero
        '
        Me.gbNero.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbNero.Controls.Add(Me.lNeroDrivename)
        Me.gbNero.Controls.Add(Me.cbNeroDrivename)
        Me.gbNero.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbNero.Location = New System.Drawing.Point(8, 200)
        Me.gbNero.Name = "gbNero"
        Me.gbNero.Size = New System.Drawing.Size(472, 64)
        Me.gbNero.TabIndex = 51
        Me.gbNero.TabStop = False
        Me.gbNero.Text = "Nero"
        '
        'lNeroDrivename
        '
        Me.lNeroDrivename.Location = New System.Drawing.Point(16, 28)
        Me.lNeroDrivename.Name = "lNeroDrivename"
        Me.lNeroDrivename.Size = New System.Drawing.Size(88, 16)
        Me.lNeroDrivename.TabIndex = 1
        Me.lNeroDrivename.Text = "Drivename:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lNeroDrivename, "Drivename:")
        '
        'cbNeroDrivename
        '
        Me.cbNeroDrivename.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNeroDrivename.Location = New System.Drawing.Point(112, 24)
        Me.cbNeroDrivename.Name = "cbNeroDrivename"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbNeroDrivename, "NeroDrivename")
        Me.cbNeroDrivename.Size = New System.Drawing.Size(48, 21)
        Me.cbNeroDrivename.TabIndex = 0
        '
        'gbExternalPreview
        '
        Me.gbExternalPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbExternalPreview.Controls.Add(Me.bExternalPreview)
        Me.gbExternalPreview.Controls.Add(Me.tbExternalPreview)
        Me.gbExternalPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbExternalPreview.Location = New System.Drawing.Point(8, 128)
        Me.gbExternalPreview.Name = "gbExternalPreview"
        Me.gbExternalPreview.Size = New System.Drawing.Size(472, 64)
        Me.gbExternalPreview.TabIndex = 52
        Me.gbExternalPreview.TabStop = False
        Me.gbExternalPreview.Text = "External Preview Application"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.gbExternalPreview, "External Preview Application")
        '
        'bExternalPreview
        '
        Me.bExternalPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bExternalPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bExternalPreview.Location = New System.Drawing.Point(440, 24)
        Me.bExternalPreview.Name = "bExternalPreview"
        Me.bExternalPreview.Size = New System.Drawing.Size(24, 22)
        Me.bExternalPreview.TabIndex = 1
        Me.bExternalPreview.Text = "..."
        '
        'tbExternalPreview
        '
        Me.tbExternalPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbExternalPreview.Location = New System.Drawing.Point(16, 24)
        Me.tbExternalPreview.Name = "tbExternalPreview"
        Me.TheControlFieldBindingProvider.SetSetting(Me.tbExternalPreview, "ExternalPreview")
        Me.tbExternalPreview.Size = New System.Drawing.Size(416, 20)
        Me.tbExternalPreview.TabIndex = 0
        Me.tbExternalPreview.Text = ""
        '
        'TheControlFieldBindingProvider
        '
        Me.TheControlFieldBindingProvider.BindingType = GetType(DVXSettings)
        Me.ControlFieldBindingProvider = Me.TheControlFieldBindingProvider
        '
        'TheControlTranslationProvider
        '
        '
        'SettingsExtras
        '
        Me.Controls.Add(Me.gbCDRDAO)
        Me.Controls.Add(Me.gbNero)
        Me.Controls.Add(Me.gbExternalPreview)
        Me.ControlTranslationProvider = Me.TheControlTranslationProvider
        Me.Name = "SettingsExtras"
        Me.Size = New System.Drawing.Size(488, 272)
        Me.gbCDRDAO.ResumeLayout(False)
        Me.gbNero.ResumeLayout(False)
        Me.gbExternalPreview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbCDRDAO As System.Windows.Forms.GroupBox
    Friend WithEvents gbNero As System.Windows.Forms.GroupBox
    Friend WithEvents lNeroDrivename As System.Windows.Forms.Label
    Friend WithEvents gbExternalPreview As System.Windows.Forms.GroupBox
    Friend WithEvents tbExternalPreview As System.Windows.Forms.TextBox
    Friend WithEvents bSimulate As System.Windows.Forms.Button
    Friend WithEvents cbDrivers As System.Windows.Forms.ComboBox
    Friend WithEvents lDrivers As System.Windows.Forms.Label
    Friend WithEvents lDrives As System.Windows.Forms.Label
    Friend WithEvents cbDrives As System.Windows.Forms.ComboBox
    Friend WithEvents cbNeroDrivename As System.Windows.Forms.ComboBox
    Friend WithEvents bExternalPreview As System.Windows.Forms.Button
    Public WithEvents TheControlFieldBindingProvider As ControlFieldBindingProvider
    Friend WithEvents TheControlTranslationProvider As ControlTranslationProvider
End Class
