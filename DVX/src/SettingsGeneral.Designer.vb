Partial Class SettingsGeneral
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
        Me.lLanguage = New System.Windows.Forms.Label
        Me.cbLanguage = New System.Windows.Forms.ComboBox
        Me.cbForceEnglishHelp = New System.Windows.Forms.CheckBox
        Me.lProcessPriority = New System.Windows.Forms.Label
        Me.cbProcessPriority = New System.Windows.Forms.ComboBox
        Me.cbAviSynthMenuChangesOnlySelected = New System.Windows.Forms.CheckBox
        Me.lWindowsToHide = New System.Windows.Forms.Label
        Me.tbWindowsToHide = New System.Windows.Forms.TextBox
        Me.TheControlFieldBindingProvider = New ControlFieldBindingProvider
        Me.TheControlTranslationProvider = New ControlTranslationProvider
        Me.SuspendLayout()
        '
        'lLanguage
        '
        Me.lLanguage.Location = New System.Drawing.Point(8, 12)
        Me.lLanguage.Name = "lLanguage"
        Me.lLanguage.Size = New System.Drawing.Size(136, 16)
        Me.lLanguage.TabIndex = 0
        Me.lLanguage.Text = "Language:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lLanguage, "Language:")
        '
        'cbLanguage
        '
        Me.cbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLanguage.Location = New System.Drawing.Point(144, 8)
        Me.cbLanguage.MaxDropDownItems = 20
        Me.cbLanguage.Name = "cbLanguage"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbLanguage, "")
        Me.cbLanguage.Size = New System.Drawing.Size(160, 21)
        Me.cbLanguage.TabIndex = 1
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbLanguage, "The new language is used after a restart of DVX.")
        '
        'cbForceEnglishHelp
        '
        Me.cbForceEnglishHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbForceEnglishHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbForceEnglishHelp.Location = New System.Drawing.Point(8, 36)
        Me.cbForceEnglishHelp.Name = "cbForceEnglishHelp"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbForceEnglishHelp, "ForceEnglishHelp")
        Me.cbForceEnglishHelp.Size = New System.Drawing.Size(328, 16)
        Me.cbForceEnglishHelp.TabIndex = 2
        Me.cbForceEnglishHelp.Text = "Always use the English help"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbForceEnglishHelp, "Always use the English help")
        '
        'lProcessPriority
        '
        Me.lProcessPriority.Location = New System.Drawing.Point(8, 68)
        Me.lProcessPriority.Name = "lProcessPriority"
        Me.lProcessPriority.Size = New System.Drawing.Size(136, 16)
        Me.lProcessPriority.TabIndex = 3
        Me.lProcessPriority.Text = "Process priority:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lProcessPriority, "Process priority:")
        '
        'cbProcessPriority
        '
        Me.cbProcessPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProcessPriority.Location = New System.Drawing.Point(144, 64)
        Me.cbProcessPriority.Name = "cbProcessPriority"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbProcessPriority, "ProcessPriority")
        Me.cbProcessPriority.Size = New System.Drawing.Size(160, 21)
        Me.cbProcessPriority.TabIndex = 4
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbProcessPriority, "Priority of the encoding and audio programs DVX starts.")
        '
        'cbAviSynthMenuChangesOnlySelected
        '
        Me.cbAviSynthMenuChangesOnlySelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAviSynthMenuChangesOnlySelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAviSynthMenuChangesOnlySelected.Location = New System.Drawing.Point(8, 96)
        Me.cbAviSynthMenuChangesOnlySelected.Name = "cbAviSynthMenuChangesOnlySelected"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbAviSynthMenuChangesOnlySelected, "AviSynthMenuChangesOnlySelected")
        Me.cbAviSynthMenuChangesOnlySelected.Size = New System.Drawing.Size(328, 16)
        Me.cbAviSynthMenuChangesOnlySelected.TabIndex = 5
        Me.cbAviSynthMenuChangesOnlySelected.Text = "AviSynth menu changes only the script shown in the editor"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbAviSynthMenuChangesOnlySelected, "AviSynth menu changes only the script shown in the editor")
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.cbAviSynthMenuChangesOnlySelected, "Without this only a click with Ctrl leaves the other script (movie or credits) unchanged.")
        '
        'lWindowsToHide
        '
        Me.lWindowsToHide.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lWindowsToHide.Location = New System.Drawing.Point(8, 124)
        Me.lWindowsToHide.Name = "lWindowsToHide"
        Me.lWindowsToHide.Size = New System.Drawing.Size(328, 16)
        Me.lWindowsToHide.TabIndex = 6
        Me.lWindowsToHide.Text = "Windows to hide while encoding:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lWindowsToHide, "Windows to hide while encoding:")
        '
        'tbWindowsToHide
        '
        Me.tbWindowsToHide.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbWindowsToHide.Location = New System.Drawing.Point(8, 142)
        Me.tbWindowsToHide.Multiline = True
        Me.tbWindowsToHide.Name = "tbWindowsToHide"
        Me.TheControlFieldBindingProvider.SetSetting(Me.tbWindowsToHide, "")
        Me.tbWindowsToHide.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbWindowsToHide.Size = New System.Drawing.Size(328, 96)
        Me.tbWindowsToHide.TabIndex = 7
        Me.tbWindowsToHide.Text = ""
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbWindowsToHide, "One window title per line, e.g. VirtualDub")
        '
        'TheControlFieldBindingProvider
        '
        Me.TheControlFieldBindingProvider.BindingType = GetType(DVXSettings)
        Me.ControlFieldBindingProvider = Me.TheControlFieldBindingProvider
        '
        'SettingsGeneral
        '
        Me.Controls.Add(Me.lLanguage)
        Me.Controls.Add(Me.cbLanguage)
        Me.Controls.Add(Me.cbForceEnglishHelp)
        Me.Controls.Add(Me.lProcessPriority)
        Me.Controls.Add(Me.cbProcessPriority)
        Me.Controls.Add(Me.cbAviSynthMenuChangesOnlySelected)
        Me.Controls.Add(Me.lWindowsToHide)
        Me.Controls.Add(Me.tbWindowsToHide)
        Me.ControlTranslationProvider = Me.TheControlTranslationProvider
        Me.Name = "SettingsGeneral"
        Me.Size = New System.Drawing.Size(344, 248)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lLanguage As System.Windows.Forms.Label
    Friend WithEvents cbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents cbForceEnglishHelp As System.Windows.Forms.CheckBox
    Friend WithEvents lProcessPriority As System.Windows.Forms.Label
    Friend WithEvents cbProcessPriority As System.Windows.Forms.ComboBox
    Friend WithEvents cbAviSynthMenuChangesOnlySelected As System.Windows.Forms.CheckBox
    Friend WithEvents lWindowsToHide As System.Windows.Forms.Label
    Friend WithEvents tbWindowsToHide As System.Windows.Forms.TextBox
    Public WithEvents TheControlFieldBindingProvider As ControlFieldBindingProvider
    Friend WithEvents TheControlTranslationProvider As ControlTranslationProvider
End Class
