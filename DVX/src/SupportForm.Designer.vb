Partial Class SupportForm
  Inherits System.Windows.Forms.Form

  Friend WithEvents cb As System.Windows.Forms.ComboBox
  Friend WithEvents rtb As System.Windows.Forms.RichTextBox
  Friend WithEvents gl As DVX.GradientLabel
  Friend WithEvents ControlTranslationProvider As ControlTranslationProvider
  Friend WithEvents bClose As System.Windows.Forms.Button

  Private components As System.ComponentModel.IContainer

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.cb = New System.Windows.Forms.ComboBox
    Me.rtb = New System.Windows.Forms.RichTextBox
    Me.gl = New DVX.GradientLabel
    Me.bClose = New System.Windows.Forms.Button
    Me.ControlTranslationProvider = New ControlTranslationProvider
    Me.SuspendLayout()
    '
    'cb
    '
    Me.cb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cb.Location = New System.Drawing.Point(8, 48)
    Me.cb.Name = "cb"
    Me.cb.Size = New System.Drawing.Size(442, 24)
    Me.cb.Sorted = True
    Me.cb.TabIndex = 0
    '
    'rtb
    '
    Me.rtb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.rtb.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.rtb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rtb.Location = New System.Drawing.Point(8, 80)
    Me.rtb.Name = "rtb"
    Me.rtb.Size = New System.Drawing.Size(442, 256)
    Me.rtb.TabIndex = 1
    Me.rtb.Text = ""
    '
    'gl
    '
    Me.gl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.gl.BeginColor = System.Drawing.SystemColors.ActiveCaption
    Me.gl.EndColor = System.Drawing.SystemColors.Control
    Me.gl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gl.Location = New System.Drawing.Point(0, 0)
    Me.gl.Name = "gl"
    Me.gl.Size = New System.Drawing.Size(458, 40)
    Me.gl.TabIndex = 2
    '
    'bClose
    '
    Me.bClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.bClose.BackColor = System.Drawing.Color.White
    Me.bClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.bClose.Location = New System.Drawing.Point(368, 344)
    Me.bClose.Name = "bClose"
    Me.bClose.Size = New System.Drawing.Size(80, 24)
    Me.bClose.TabIndex = 3
    Me.bClose.Text = "Close"
    Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me.bClose, "Close")
    '
    'SupportForm
    '
    Me.AcceptButton = Me.bClose
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(458, 376)
    Me.Controls.Add(Me.bClose)
    Me.Controls.Add(Me.gl)
    Me.Controls.Add(Me.rtb)
    Me.Controls.Add(Me.cb)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "SupportForm"
    Me.ShowInTaskbar = False
    Me.Text = "Support"
    Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me, "Support")
    Me.ResumeLayout(False)

  End Sub

End Class
