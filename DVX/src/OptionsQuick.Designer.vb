Partial Class OptionsQuick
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
  Friend WithEvents pg_Grid As System.Windows.Forms.PropertyGrid

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
  'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.pg_Grid = New System.Windows.Forms.PropertyGrid
    Me.SuspendLayout()
    '
    'pg_Grid
    '
    Me.pg_Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pg_Grid.CommandsVisibleIfAvailable = True
    Me.pg_Grid.LargeButtons = False
    Me.pg_Grid.LineColor = System.Drawing.SystemColors.ScrollBar
    Me.pg_Grid.Location = New System.Drawing.Point(8, 8)
    Me.pg_Grid.Name = "pg_Grid"
    Me.pg_Grid.Size = New System.Drawing.Size(280, 216)
    Me.pg_Grid.TabIndex = 0
    Me.pg_Grid.Text = "PropertyGrid"
    Me.pg_Grid.ViewBackColor = System.Drawing.SystemColors.Window
    Me.pg_Grid.ViewForeColor = System.Drawing.SystemColors.WindowText
    '
    'OptionsQuick
    '
    Me.Controls.Add(Me.pg_Grid)
    Me.Name = "OptionsQuick"
    Me.Size = New System.Drawing.Size(296, 232)
    Me.ResumeLayout(False)

  End Sub

End Class
