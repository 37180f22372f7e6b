<System.ComponentModel.ToolboxItem(False)> _
Public Class OptionsCalculations
    Inherits SettingsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Added after InitializeComponent creates the combo boxes; as drop-down lists they only
        ' allow 4, 8, 16 or 32.
        cbCropWidthMod.Items.AddRange(New Object() {4, 8, 16, 32})
        cbCropHeightMod.Items.AddRange(New Object() {4, 8, 16, 32})
        cbResizeWidthMod.Items.AddRange(New Object() {4, 8, 16, 32})
        cbResizeHeightMod.Items.AddRange(New Object() {4, 8, 16, 32})
        'Add any initialization after the InitializeComponent() call.

    End Sub
End Class
