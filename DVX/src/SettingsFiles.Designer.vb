Partial Class SettingsFiles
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
        Me.lDelete = New System.Windows.Forms.Label
        Me.tbDelete = New System.Windows.Forms.TextBox
        Me.lMove = New System.Windows.Forms.Label
        Me.tbMove = New System.Windows.Forms.TextBox
        Me.cbDeleteImmediately = New System.Windows.Forms.CheckBox
        Me.TheControlFieldBindingProvider = New ControlFieldBindingProvider
        Me.TheControlTranslationProvider = New ControlTranslationProvider
        Me.SuspendLayout()
        '
        'lDelete
        '
        Me.lDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lDelete.Location = New System.Drawing.Point(8, 8)
        Me.lDelete.Name = "lDelete"
        Me.lDelete.Size = New System.Drawing.Size(328, 16)
        Me.lDelete.TabIndex = 0
        Me.lDelete.Text = "Delete these files after encoding:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lDelete, "Delete these files after encoding:")
        '
        'tbDelete
        '
        Me.tbDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDelete.Location = New System.Drawing.Point(8, 26)
        Me.tbDelete.Multiline = True
        Me.tbDelete.Name = "tbDelete"
        Me.TheControlFieldBindingProvider.SetSetting(Me.tbDelete, "")
        Me.tbDelete.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbDelete.Size = New System.Drawing.Size(328, 100)
        Me.tbDelete.TabIndex = 1
        Me.tbDelete.Text = ""
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbDelete, "One pattern per line. Patterns match the whole path, so start them with *, e.g. *.d2v")
        '
        'lMove
        '
        Me.lMove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lMove.Location = New System.Drawing.Point(8, 134)
        Me.lMove.Name = "lMove"
        Me.lMove.Size = New System.Drawing.Size(328, 16)
        Me.lMove.TabIndex = 2
        Me.lMove.Text = "Move these files to <source>_Temp after encoding:"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.lMove, "Move these files to <source>_Temp after encoding:")
        '
        'tbMove
        '
        Me.tbMove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMove.Location = New System.Drawing.Point(8, 152)
        Me.tbMove.Multiline = True
        Me.tbMove.Name = "tbMove"
        Me.TheControlFieldBindingProvider.SetSetting(Me.tbMove, "")
        Me.tbMove.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbMove.Size = New System.Drawing.Size(328, 100)
        Me.tbMove.TabIndex = 3
        Me.tbMove.Text = ""
        Me.TheControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.tbMove, "One pattern per line. Patterns match the whole path, so start them with *, e.g. *.d2v")
        '
        'cbDeleteImmediately
        '
        Me.cbDeleteImmediately.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDeleteImmediately.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbDeleteImmediately.Location = New System.Drawing.Point(8, 262)
        Me.cbDeleteImmediately.Name = "cbDeleteImmediately"
        Me.TheControlFieldBindingProvider.SetSetting(Me.cbDeleteImmediately, "TempFilesDeleteImmediately")
        Me.cbDeleteImmediately.Size = New System.Drawing.Size(328, 16)
        Me.cbDeleteImmediately.TabIndex = 4
        Me.cbDeleteImmediately.Text = "Delete intermediate files as soon as possible"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.cbDeleteImmediately, "Delete intermediate files as soon as possible")
        '
        'TheControlFieldBindingProvider
        '
        Me.TheControlFieldBindingProvider.BindingType = GetType(DVXSettings)
        Me.ControlFieldBindingProvider = Me.TheControlFieldBindingProvider
        '
        'SettingsFiles
        '
        Me.Controls.Add(Me.lDelete)
        Me.Controls.Add(Me.tbDelete)
        Me.Controls.Add(Me.lMove)
        Me.Controls.Add(Me.tbMove)
        Me.Controls.Add(Me.cbDeleteImmediately)
        Me.ControlTranslationProvider = Me.TheControlTranslationProvider
        Me.Name = "SettingsFiles"
        Me.Size = New System.Drawing.Size(344, 288)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lDelete As System.Windows.Forms.Label
    Friend WithEvents tbDelete As System.Windows.Forms.TextBox
    Friend WithEvents lMove As System.Windows.Forms.Label
    Friend WithEvents tbMove As System.Windows.Forms.TextBox
    Friend WithEvents cbDeleteImmediately As System.Windows.Forms.CheckBox
    Public WithEvents TheControlFieldBindingProvider As ControlFieldBindingProvider
    Friend WithEvents TheControlTranslationProvider As ControlTranslationProvider
End Class
