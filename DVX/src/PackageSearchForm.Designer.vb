Partial Public Class PackageSearchForm
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents MethodColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ResultColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TheControlTranslationProvider As ControlTranslationProvider
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents TheListView As System.Windows.Forms.ListView
    Friend WithEvents lSearch As System.Windows.Forms.Label
    Friend WithEvents VersionColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents bSearch As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TheListView = New System.Windows.Forms.ListView
        Me.MethodColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.ResultColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.VersionColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.TheControlTranslationProvider = New ControlTranslationProvider
        Me.bCancel = New System.Windows.Forms.Button
        Me.bOK = New System.Windows.Forms.Button
        Me.bSearch = New System.Windows.Forms.Button
        Me.lSearch = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TheListView
        '
        Me.TheListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TheListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.MethodColumnHeader, Me.ResultColumnHeader, Me.VersionColumnHeader})
        Me.TheListView.FullRowSelect = True
        Me.TheListView.Location = New System.Drawing.Point(8, 16)
        Me.TheListView.MultiSelect = False
        Me.TheListView.Name = "TheListView"
        Me.TheListView.Size = New System.Drawing.Size(640, 256)
        Me.TheListView.TabIndex = 0
        Me.TheListView.View = System.Windows.Forms.View.Details
        '
        'MethodColumnHeader
        '
        Me.MethodColumnHeader.Width = 149
        '
        'ResultColumnHeader
        '
        Me.ResultColumnHeader.Width = 369
        '
        'VersionColumnHeader
        '
        Me.VersionColumnHeader.Width = 112
        '
        'bCancel
        '
        Me.bCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bCancel.Location = New System.Drawing.Point(584, 326)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(80, 24)
        Me.bCancel.TabIndex = 1
        Me.bCancel.Text = "Cancel"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bCancel, "Cancel")
        '
        'bOK
        '
        Me.bOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOK.Enabled = False
        Me.bOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bOK.Location = New System.Drawing.Point(496, 326)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(80, 24)
        Me.bOK.TabIndex = 2
        Me.bOK.Text = "OK"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bOK, "OK")
        '
        'bSearch
        '
        Me.bSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bSearch.Location = New System.Drawing.Point(536, 280)
        Me.bSearch.Name = "bSearch"
        Me.bSearch.Size = New System.Drawing.Size(112, 24)
        Me.bSearch.TabIndex = 4
        Me.bSearch.Text = "Full Search..."
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me.bSearch, "Full Search...")
        '
        'lSearch
        '
        Me.lSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lSearch.Location = New System.Drawing.Point(16, 280)
        Me.lSearch.Name = "lSearch"
        Me.lSearch.Size = New System.Drawing.Size(448, 24)
        Me.lSearch.TabIndex = 3
        Me.lSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bSearch)
        Me.GroupBox1.Controls.Add(Me.TheListView)
        Me.GroupBox1.Controls.Add(Me.lSearch)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(656, 312)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'PackageSearchForm
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(674, 360)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.bCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PackageSearchForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search"
        Me.TheControlTranslationProvider.SetText_ControlTranslationProvider(Me, "Search")
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
