''' <summary>
''' Lets the user edit the AviSynthMenu settings in a property grid. Load shows GetClone's result
''' for s.AviSynthMenu, Reset swaps in g.GetAviSynthMenu, and OK stores the grid's object in s and
''' refreshes the main window's AviSynth menu text and radios.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class SettingsAviSynth
  Inherits DVX.SettingsBase

#Region " SettingsAviSynth "

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

#End Region

  Private Sub AviSynth_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ThePropertyGrid.SelectedObject = VBLib.ObjectHelp.GetClone(s.AviSynthMenu)
    ThePropertyGrid.ExpandAllGridItems()
  End Sub

  Private Sub AviSynth_OK() Handles Me.OK
    s.AviSynthMenu = CType(ThePropertyGrid.SelectedObject, AviSynthMenu)
    g.Main.SetAviSynthMenuText()
    g.Main.SetAVSRadios()
  End Sub

  Private Sub bReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bReset.Click
    ThePropertyGrid.SelectedObject = g.GetAviSynthMenu
    ThePropertyGrid.ExpandAllGridItems()
  End Sub

End Class
