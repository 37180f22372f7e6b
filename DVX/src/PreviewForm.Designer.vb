Partial Class PreviewForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents bRangeDelete As System.Windows.Forms.Button
    Friend WithEvents bForward1 As System.Windows.Forms.Button
    Friend WithEvents bRangeStart As System.Windows.Forms.Button
    Friend WithEvents bRangeEnd As System.Windows.Forms.Button
    Friend WithEvents bForward10 As System.Windows.Forms.Button
    Friend WithEvents bBackward10 As System.Windows.Forms.Button
    Friend WithEvents bExtras As System.Windows.Forms.Button
    Friend WithEvents bForward100 As System.Windows.Forms.Button
    Friend WithEvents bBackward100 As System.Windows.Forms.Button
    Friend WithEvents bBackward1 As System.Windows.Forms.Button
    Friend WithEvents il2212 As System.Windows.Forms.ImageList
    Friend WithEvents il16 As System.Windows.Forms.ImageList
    Friend WithEvents ControlTranslationProvider As ControlTranslationProvider
    Friend WithEvents MenuItemTranslationProvider As MenuItemTranslationProvider
    Friend WithEvents pVideo As System.Windows.Forms.Panel
    Friend WithEvents cmMain As System.Windows.Forms.ContextMenu
    Friend WithEvents pTrack As System.Windows.Forms.Panel

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PreviewForm))
        Me.bRangeDelete = New System.Windows.Forms.Button
        Me.il2212 = New System.Windows.Forms.ImageList(Me.components)
        Me.bForward1 = New System.Windows.Forms.Button
        Me.bBackward1 = New System.Windows.Forms.Button
        Me.bRangeStart = New System.Windows.Forms.Button
        Me.bRangeEnd = New System.Windows.Forms.Button
        Me.bForward10 = New System.Windows.Forms.Button
        Me.bBackward10 = New System.Windows.Forms.Button
        Me.bExtras = New System.Windows.Forms.Button
        Me.bForward100 = New System.Windows.Forms.Button
        Me.bBackward100 = New System.Windows.Forms.Button
        Me.pVideo = New System.Windows.Forms.Panel
        Me.cmMain = New System.Windows.Forms.ContextMenu
        Me.il16 = New System.Windows.Forms.ImageList(Me.components)
        Me.pTrack = New System.Windows.Forms.Panel
        Me.ControlTranslationProvider = New ControlTranslationProvider
        Me.MenuItemTranslationProvider = New MenuItemTranslationProvider
        Me.pVideo.SuspendLayout()
        Me.SuspendLayout()
        Me.bRangeDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bRangeDelete.BackColor = System.Drawing.Color.White
        Me.bRangeDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bRangeDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bRangeDelete.ImageIndex = 5
        Me.bRangeDelete.ImageList = Me.il2212
        Me.bRangeDelete.Location = New System.Drawing.Point(360, 280)
        Me.bRangeDelete.Name = "bRangeDelete"
        Me.bRangeDelete.Size = New System.Drawing.Size(32, 24)
        Me.bRangeDelete.TabIndex = 47
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bRangeDelete, "Deletes the range at the current position")
        Me.il2212.ImageSize = New System.Drawing.Size(22, 12)
        Me.il2212.ImageStream = CType(resources.GetObject("il2212.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il2212.TransparentColor = System.Drawing.Color.White
        Me.bForward1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bForward1.BackColor = System.Drawing.Color.White
        Me.bForward1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bForward1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bForward1.ImageIndex = 7
        Me.bForward1.ImageList = Me.il2212
        Me.bForward1.Location = New System.Drawing.Point(240, 280)
        Me.bForward1.Name = "bForward1"
        Me.bForward1.Size = New System.Drawing.Size(32, 24)
        Me.bForward1.TabIndex = 46
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bForward1, "Forward 1 Frame")
        Me.bBackward1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bBackward1.BackColor = System.Drawing.Color.White
        Me.bBackward1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bBackward1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBackward1.ImageIndex = 0
        Me.bBackward1.ImageList = Me.il2212
        Me.bBackward1.Location = New System.Drawing.Point(120, 280)
        Me.bBackward1.Name = "bBackward1"
        Me.bBackward1.Size = New System.Drawing.Size(32, 24)
        Me.bBackward1.TabIndex = 45
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bBackward1, "Backward 1 Frame")
        Me.bRangeStart.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bRangeStart.BackColor = System.Drawing.Color.White
        Me.bRangeStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bRangeStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bRangeStart.ImageIndex = 4
        Me.bRangeStart.ImageList = Me.il2212
        Me.bRangeStart.Location = New System.Drawing.Point(160, 280)
        Me.bRangeStart.Name = "bRangeStart"
        Me.bRangeStart.Size = New System.Drawing.Size(32, 24)
        Me.bRangeStart.TabIndex = 44
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bRangeStart, "ResRangeStart")
        Me.bRangeEnd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bRangeEnd.BackColor = System.Drawing.Color.White
        Me.bRangeEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bRangeEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bRangeEnd.ImageIndex = 3
        Me.bRangeEnd.ImageList = Me.il2212
        Me.bRangeEnd.Location = New System.Drawing.Point(200, 280)
        Me.bRangeEnd.Name = "bRangeEnd"
        Me.bRangeEnd.Size = New System.Drawing.Size(32, 24)
        Me.bRangeEnd.TabIndex = 43
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bRangeEnd, "ResRangeEnd")
        Me.bForward10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bForward10.BackColor = System.Drawing.Color.White
        Me.bForward10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bForward10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bForward10.ImageIndex = 8
        Me.bForward10.ImageList = Me.il2212
        Me.bForward10.Location = New System.Drawing.Point(280, 280)
        Me.bForward10.Name = "bForward10"
        Me.bForward10.Size = New System.Drawing.Size(32, 24)
        Me.bForward10.TabIndex = 42
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bForward10, "Forward 10 Frames")
        Me.bBackward10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bBackward10.BackColor = System.Drawing.Color.White
        Me.bBackward10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bBackward10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBackward10.ImageIndex = 1
        Me.bBackward10.ImageList = Me.il2212
        Me.bBackward10.Location = New System.Drawing.Point(80, 280)
        Me.bBackward10.Name = "bBackward10"
        Me.bBackward10.Size = New System.Drawing.Size(32, 24)
        Me.bBackward10.TabIndex = 41
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bBackward10, "Backward 10 Frames")
        Me.bExtras.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bExtras.BackColor = System.Drawing.Color.White
        Me.bExtras.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bExtras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bExtras.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bExtras.ImageIndex = 6
        Me.bExtras.ImageList = Me.il2212
        Me.bExtras.Location = New System.Drawing.Point(400, 280)
        Me.bExtras.Name = "bExtras"
        Me.bExtras.Size = New System.Drawing.Size(32, 24)
        Me.bExtras.TabIndex = 50
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bExtras, "Extras")
        Me.bForward100.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bForward100.BackColor = System.Drawing.Color.White
        Me.bForward100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bForward100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bForward100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bForward100.ImageIndex = 9
        Me.bForward100.ImageList = Me.il2212
        Me.bForward100.Location = New System.Drawing.Point(320, 280)
        Me.bForward100.Name = "bForward100"
        Me.bForward100.Size = New System.Drawing.Size(32, 24)
        Me.bForward100.TabIndex = 49
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bForward100, "Forward 100 Frames")
        Me.bBackward100.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bBackward100.BackColor = System.Drawing.Color.White
        Me.bBackward100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bBackward100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBackward100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bBackward100.ImageIndex = 2
        Me.bBackward100.ImageList = Me.il2212
        Me.bBackward100.Location = New System.Drawing.Point(40, 280)
        Me.bBackward100.Name = "bBackward100"
        Me.bBackward100.Size = New System.Drawing.Size(32, 24)
        Me.bBackward100.TabIndex = 48
        Me.ControlTranslationProvider.SetToolTip_ControlTranslationProvider(Me.bBackward100, "Backward 100 Frames")
        Me.pVideo.ContextMenu = Me.cmMain
        Me.pVideo.Controls.Add(Me.pTrack)
        Me.pVideo.Controls.Add(Me.bRangeEnd)
        Me.pVideo.Controls.Add(Me.bRangeStart)
        Me.pVideo.Controls.Add(Me.bBackward1)
        Me.pVideo.Controls.Add(Me.bForward1)
        Me.pVideo.Controls.Add(Me.bRangeDelete)
        Me.pVideo.Controls.Add(Me.bBackward100)
        Me.pVideo.Controls.Add(Me.bForward100)
        Me.pVideo.Controls.Add(Me.bExtras)
        Me.pVideo.Controls.Add(Me.bBackward10)
        Me.pVideo.Controls.Add(Me.bForward10)
        Me.pVideo.Location = New System.Drawing.Point(16, 16)
        Me.pVideo.Name = "pVideo"
        Me.pVideo.Size = New System.Drawing.Size(472, 312)
        Me.pVideo.TabIndex = 50
        Me.il16.ImageSize = New System.Drawing.Size(16, 16)
        Me.il16.ImageStream = CType(resources.GetObject("il16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il16.TransparentColor = System.Drawing.Color.Transparent
        Me.pTrack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pTrack.BackColor = System.Drawing.SystemColors.Control
        Me.pTrack.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.pTrack.Location = New System.Drawing.Point(16, 264)
        Me.pTrack.Name = "pTrack"
        Me.pTrack.Size = New System.Drawing.Size(440, 10)
        Me.pTrack.TabIndex = 51
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(506, 352)
        Me.Controls.Add(Me.pVideo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PreviewForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Preview"
        Me.ControlTranslationProvider.SetText_ControlTranslationProvider(Me, "Preview")
        Me.pVideo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
