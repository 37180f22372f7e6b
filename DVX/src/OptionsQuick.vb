' Builds a property grid of eight settings taken from p, grouped into AviSynth and General
' categories, and writes the edited values back to p when the OK event fires. The constructor
' fills one GridTypeDescriptor with a GridProperty per setting and binds it to pg_Grid. The grid
' edits that descriptor, and p stays unchanged until the OK handler reads each value back by the
' same Res-translated name.
Imports System.ComponentModel

<System.ComponentModel.ToolboxItem(False)> Public Class OptionsQuick
  Inherits DVX.SettingsBase

  ''' <summary>
  ''' Holds every grid property from construction until OK. It is the object the grid edits and the
  ''' only source the OK handler reads values from.
  ''' </summary>
  Private TheGridTypeDescriptor As New GridTypeDescriptor

#Region " OptionsQuick "

  Public Sub New()
    MyBase.New()

    'This call is required by the Components Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    Dim Prop As New GridProperty
    ' The name set here is also the lookup key in QuickControl_OK, so both places must pass the
    ' same text to Res for the names to match.
    Prop.Name = Res("AutoCrop Script")
    Prop.Value = p.AviSynthAutoCrop
    Prop.Category = "AviSynth"
    Prop.Description = Res("Script used for the automated cropping.")
    ' Script settings get StringEditor and MultiLineStringConverter so multi-line text can be
    ' edited. The General number settings below use neither.
    Prop.TypeEditor = GetType(StringEditor)
    Prop.TypeConverter = GetType(MultiLineStringConverter)
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("Info Script")
    Prop.Value = p.AviSynthInfo
    Prop.Category = "AviSynth"
    Prop.Description = Res("Script used to display information in the preview.")
    Prop.TypeEditor = GetType(StringEditor)
    Prop.TypeConverter = GetType(MultiLineStringConverter)
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("Extras")
    Prop.Value = p.AviSynthExtras
    Prop.Category = "AviSynth"
    Prop.Description = Res("Script functions added by the AviSynth menu in the main dialog.")
    Prop.TypeEditor = GetType(StringEditor)
    Prop.TypeConverter = GetType(MultiLineStringConverter)
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("Auto Resize Resolution")
    Prop.Value = p.AutoResizeResolution
    Prop.Category = Res("General")
    Prop.Description = Res("Targeted resolution for the automatic resizing.")
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("CD Size")
    Prop.Value = p.CDSize
    Prop.Category = Res("General")
    Prop.Description = Res("Size used to split the targetfile into parts.")
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("XCD Form2 Extension")
    Prop.Value = p.XCDForm2Extension
    Prop.Category = Res("General")
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("Default Target Directory")
    Prop.Value = p.DefaultTargetDir
    Prop.Category = Res("General")
    Prop.TypeEditor = GetType(DirectoryEditor)
    TheGridTypeDescriptor.Add(Prop)

    Prop = New GridProperty
    Prop.Name = Res("VirtualDubMod Script")
    Prop.Value = p.VirtualDubModScript
    Prop.Category = Res("General")
    Prop.TypeEditor = GetType(StringEditor)
    Prop.TypeConverter = GetType(MultiLineStringConverter)
    TheGridTypeDescriptor.Add(Prop)

    ' The descriptor is bound only after all properties are added, so the grid shows the complete
    ' set when it reads the descriptor.
    pg_Grid.SelectedObject = TheGridTypeDescriptor
  End Sub

#End Region

  Private Sub QuickControl_OK() Handles Me.OK
    p.AviSynthAutoCrop = TheGridTypeDescriptor.GetString(Res("AutoCrop Script"))
    p.AviSynthInfo = TheGridTypeDescriptor.GetString(Res("Info Script"))
    p.AviSynthExtras = TheGridTypeDescriptor.GetString(Res("Extras"))
    ' These two values come back as Object from GetValue and are converted with CInt, while the
    ' others are read as strings.
    p.AutoResizeResolution = CInt(TheGridTypeDescriptor.GetValue(Res("Auto Resize Resolution")))
    p.CDSize = CInt(TheGridTypeDescriptor.GetValue(Res("CD Size")))
    p.XCDForm2Extension = TheGridTypeDescriptor.GetString(Res("XCD Form2 Extension"))
    p.DefaultTargetDir = TheGridTypeDescriptor.GetString(Res("Default Target Directory"))
    p.VirtualDubModScript = TheGridTypeDescriptor.GetString(Res("VirtualDubMod Script"))
  End Sub

End Class
