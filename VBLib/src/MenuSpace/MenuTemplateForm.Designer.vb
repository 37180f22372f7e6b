Namespace MenuSpace
	Partial Public Class MenuTemplateForm
		Inherits System.Windows.Forms.Form

		''' <summary>
		''' Clean up any resources being used.
		''' </summary>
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

		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.  
		'Do not modify it using the code editor.
		Friend WithEvents TheTreeView As System.Windows.Forms.TreeView
		Public WithEvents bCancel As System.Windows.Forms.Button
		Public WithEvents bOK As System.Windows.Forms.Button
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			Me.TheTreeView = New System.Windows.Forms.TreeView()
			Me.bCancel = New System.Windows.Forms.Button()
			Me.bOK = New System.Windows.Forms.Button()
			Me.SuspendLayout()
			'
			'TheTreeView
			'
			Me.TheTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.TheTreeView.ImageIndex = -1
			Me.TheTreeView.Location = New System.Drawing.Point(8, 8)
			Me.TheTreeView.Name = "TheTreeView"
			Me.TheTreeView.SelectedImageIndex = -1
			Me.TheTreeView.Size = New System.Drawing.Size(320, 432)
			Me.TheTreeView.TabIndex = 0
			'
			'bCancel
			'
			Me.bCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
			Me.bCancel.Location = New System.Drawing.Point(248, 448)
			Me.bCancel.Name = "bCancel"
			Me.bCancel.Size = New System.Drawing.Size(80, 24)
			Me.bCancel.TabIndex = 1
			Me.bCancel.Text = "Cancel"
			'
			'bOK
			'
			Me.bOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
			Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
			Me.bOK.Location = New System.Drawing.Point(160, 448)
			Me.bOK.Name = "bOK"
			Me.bOK.Size = New System.Drawing.Size(80, 24)
			Me.bOK.TabIndex = 2
			Me.bOK.Text = "OK"
			'
			'MenuTemplateForm
			'
			Me.AcceptButton = Me.bOK
			Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
			Me.CancelButton = Me.bCancel
			Me.ClientSize = New System.Drawing.Size(338, 480)
			Me.ControlBox = False
			Me.Controls.Add(Me.bOK)
			Me.Controls.Add(Me.bCancel)
			Me.Controls.Add(Me.TheTreeView)
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = "MenuTemplateForm"
			Me.ShowInTaskbar = False
			Me.Text = "Template"
			Me.ResumeLayout(False)

		End Sub

	End Class
End Namespace
