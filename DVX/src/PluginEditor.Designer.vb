Partial Class PluginEditor
    Inherits System.Windows.Forms.Form

    'Überschreibungen des Formulars bereinigen Ressourcen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components) Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist f螔 den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer m鰃lich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht m鰃lich.
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents miCompile As System.Windows.Forms.MenuItem
    Friend WithEvents miSaveAS As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents miOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTranslationProvider As MenuItemTranslationProvider
    Friend WithEvents tec As ICSharpCode.TextEditor.TextEditorControl
   Friend WithEvents TheMainMenu As ImageMainMenu
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PluginEditor))
      Me.TheMainMenu = New ImageMainMenu()
      Me.miFile = New System.Windows.Forms.MenuItem()
      Me.miOpen = New System.Windows.Forms.MenuItem()
      Me.miSaveAS = New System.Windows.Forms.MenuItem()
      Me.miCompile = New System.Windows.Forms.MenuItem()
      Me.miExit = New System.Windows.Forms.MenuItem()
      Me.StatusBar = New System.Windows.Forms.StatusBar()
      Me.MenuItemTranslationProvider = New DVX.MenuItemTranslationProvider()
      Me.tec = New ICSharpCode.TextEditor.TextEditorControl()
      Me.SuspendLayout()
      '
      'TheMainMenu
      '
      Me.TheMainMenu.ImageList = Nothing
      Me.TheMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile})
      '
      'miFile
      '
      Me.miFile.Index = 0
      Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOpen, Me.miSaveAS, Me.miCompile, Me.miExit})
      Me.miFile.Text = "File"
      Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miFile, "File")
      '
      'miOpen
      '
      Me.miOpen.Index = 0
      Me.miOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
      Me.miOpen.Text = "Open"
      Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miOpen, "Open")
      '
      'miSaveAS
      '
      Me.miSaveAS.Index = 1
      Me.miSaveAS.Shortcut = System.Windows.Forms.Shortcut.CtrlS
      Me.miSaveAS.Text = "Save As"
      Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miSaveAS, "Save As")
      '
      'miCompile
      '
      Me.miCompile.Index = 2
      Me.miCompile.Text = "Compile"
      Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miCompile, "Compile")
      '
      'miExit
      '
      Me.miExit.Index = 3
      Me.miExit.Text = "Exit"
      Me.MenuItemTranslationProvider.SetText_MenuItemTranslationProvider(Me.miExit, "Exit")
      '
      'StatusBar
      '
      Me.StatusBar.Location = New System.Drawing.Point(0, 555)
      Me.StatusBar.Name = "StatusBar"
      Me.StatusBar.Size = New System.Drawing.Size(656, 22)
      Me.StatusBar.TabIndex = 1
      '
      'tec
      '
      Me.tec.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
      Me.tec.Encoding = CType(resources.GetObject("tec.Encoding"), System.Text.Encoding)
      Me.tec.Location = New System.Drawing.Point(8, 0)
      Me.tec.Name = "tec"
      Me.tec.ShowEOLMarkers = True
      Me.tec.ShowSpaces = True
      Me.tec.ShowTabs = True
      Me.tec.ShowVRuler = True
      Me.tec.Size = New System.Drawing.Size(648, 552)
      Me.tec.TabIndex = 2
      '
      'PluginEditor
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(656, 577)
      Me.Controls.Add(Me.tec)
      Me.Controls.Add(Me.StatusBar)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Menu = Me.TheMainMenu
      Me.Name = "PluginEditor"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Plugin Editor"
      Me.ResumeLayout(False)

   End Sub

End Class
