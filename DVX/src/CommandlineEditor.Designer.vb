Imports System.ComponentModel
Imports System.Windows.Forms

Partial Class CommandlineEditor
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form-Designer generierter Code "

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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ThePropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.bCancel = New System.Windows.Forms.Button()
        Me.bOK = New System.Windows.Forms.Button()
        Me.TheControlTranslationProvider = New ControlTranslationProvider
        Me.SuspendLayout()
        '
        'ThePropertyGrid
        '
        Me.ThePropertyGrid.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
            Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ThePropertyGrid.CommandsVisibleIfAvailable = True
        Me.ThePropertyGrid.HelpVisible = False
        Me.ThePropertyGrid.LargeButtons = False
        Me.ThePropertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.ThePropertyGrid.Location = New System.Drawing.Point(0, 0)
        Me.ThePropertyGrid.Name = "ThePropertyGrid"
        Me.ThePropertyGrid.Size = New System.Drawing.Size(288, 86)
        Me.ThePropertyGrid.TabIndex = 0
        Me.ThePropertyGrid.Text = "PropertyGrid"
        Me.ThePropertyGrid.ToolbarVisible = False
        Me.ThePropertyGrid.ViewBackColor = System.Drawing.SystemColors.Window
        Me.ThePropertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'bCancel
        '
        Me.bCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(208, 94)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 1
        Me.bCancel.Text = "Cancel"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(120, 94)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 2
        Me.bOK.Text = "OK"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'CommandlineEditor
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(298, 128)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.Controls.Add(Me.ThePropertyGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CommandlineEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ThePropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents TheControlTranslationProvider As DVX.ControlTranslationProvider
    Friend WithEvents bOK As System.Windows.Forms.Button

#End Region

End Class
