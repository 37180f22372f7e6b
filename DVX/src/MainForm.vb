' Builds the main window and runs its whole startup sequence. It groups sixteen AviSynth radio
' buttons into four categories and fills both language lists. If no language is stored in the
' registry, it shows a setup dialog, then loads translations and sets where the settings and
' AviSynth plugin directories are found. It then reads the settings file, builds the menu, opens
' the standard profile and keeps only the usable codecs. Order matters: translations load before
' any text is translated, and registry locations are set before any directory path is read.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Collections
Imports System.Drawing

Imports Microsoft.Win32

Imports VBLib
Imports VBLib.VBTools

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports TheDecrypter

Partial Public Class MainForm
	Inherits Form

#Region "Windows Form Designer generated code"

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		g.Main = Me
		Package.ActiveForm = Me

		' Each category holds four consecutive buttons, so button n sits in category n \ 4. For
		' example, rbAviSynthMenu6 is in _AviSynthMenuCat1 at position 6 - 4 = 2.
		_AviSynthMenuCat0 = New RadioButton() {rbAviSynthMenu0, rbAviSynthMenu1, rbAviSynthMenu2, rbAviSynthMenu3}
		_AviSynthMenuCat1 = New RadioButton() {rbAviSynthMenu4, rbAviSynthMenu5, rbAviSynthMenu6, rbAviSynthMenu7}
		_AviSynthMenuCat2 = New RadioButton() {rbAviSynthMenu8, rbAviSynthMenu9, rbAviSynthMenu10, rbAviSynthMenu11}
		_AviSynthMenuCat3 = New RadioButton() {rbAviSynthMenu12, rbAviSynthMenu13, rbAviSynthMenu14, rbAviSynthMenu15}

		' The list keeps the four category arrays in order, so its index equals the category
		' number.
		_AviSynthMenuCategories = New ArrayList(New RadioButton()() {_AviSynthMenuCat0, _AviSynthMenuCat1, _AviSynthMenuCat2, _AviSynthMenuCat3})

		' Languages
		Dim tempLanguageList As New ObjectList
		Dim LanguageItems As Object()
		For Each l As LanguageItem In g.LanguageItems
			' Languages missing a Name or an ID2 are left out of both combo boxes.
			If l.Name <> "" AndAlso l.ID2 <> "" Then tempLanguageList.Add(l)
		Next
		LanguageItems = tempLanguageList.ToArray
		' Both combo boxes get the same array, so they list the same LanguageItem objects in the
		' same order.
		cbLanguage0.Items.AddRange(LanguageItems)
		cbLanguage1.Items.AddRange(LanguageItems)

		' Sizes the list for two columns of half its width less 4 pixels each. For example, a
		' width of 300 gives CInt(150) - 4 = 146.
		clbSubtitles.ColumnWidth = CInt(clbSubtitles.Width / 2) - 4

		Me.ActiveControl = bOpenSourceFile

		g.IsActive = True
		g.IsAudioActive = True
		g.AVSRadioButtons = New	RadioButton() {rbAviSynthMenu0, rbAviSynthMenu1, rbAviSynthMenu2, rbAviSynthMenu3, _
												rbAviSynthMenu4, rbAviSynthMenu5, rbAviSynthMenu6, rbAviSynthMenu7, _
												rbAviSynthMenu8, rbAviSynthMenu9, rbAviSynthMenu10, rbAviSynthMenu11, _
												rbAviSynthMenu12, rbAviSynthMenu13, rbAviSynthMenu14, rbAviSynthMenu15 _
													   }
		' All sixteen buttons share one Click handler, AVSRadio_Click.
		For Each avsRadioButton As RadioButton In g.AVSRadioButtons
			AddHandler avsRadioButton.Click, AddressOf AVSRadio_Click
		Next


		g.Language = RegistryHelp.LocalMachine.GetApplicationString("Language")
		' With no stored language, the setup dialog runs modally and must close before
		' translations are loaded below.
		If g.Language = "" Then
			Dim sf As New SetupForm
			sf.ShowDialog()
		End If

		' Runs before the Res calls and translation providers below, which rely on the loaded
		' text.
		Trans.Load()
		' Resources
		Paths.SettingsDir.Name = "SettingsDir"
		Paths.SettingsDir.DisplayName = Res("Settings")
		Paths.SettingsDir.Description = Res("ResSettingsDirDesc")

		' The settings directory is found through HKLM\Software\DVX, value SettingsDir. This has
		' to be set before Paths.SettingsDir.Path is first read further down.
		Paths.SettingsDir.RegistryRootKey = Registry.LocalMachine
		Paths.SettingsDir.RegistryKeyName = "Software\DVX"
		Paths.SettingsDir.RegistryValueName = "SettingsDir"

		Paths.AviSynthPluginsDir.Name = "AviSynthPluginsDir"
		Paths.AviSynthPluginsDir.Description = OOP.Res("The directory where AviSynth plugins are located.")
		Paths.AviSynthPluginsDir.DisplayName = OOP.Res("AviSynth Plugins")

		Paths.AviSynthPluginsDir.RegistryRootKey = Registry.LocalMachine
		Paths.AviSynthPluginsDir.RegistryKeyName = "SOFTWARE\AviSynth"
		Paths.AviSynthPluginsDir.RegistryValueName = "plugindir2_5"

		ControlTranslationProvider.Translate()
		MenuItemTranslationProvider.Translate()

		ToolBarButtonTranslationProvider.Translate()

		' The settings object s is read from Settings.dat in that directory. The menu and the
		' codec loop below both use it.
		s = FieldSerialization.Deserialize(GetType(DVXSettings), Paths.SettingsDir.Path & "Settings.dat")

		GenericMenuItems = VBLib.MenuSpace.GenericMenuItem.BuildMenu(TheMainMenu, s.MainMenuMainForm, Me)

		' Records the settings directory as it was at startup.
		StartupSettingsDir = Paths.SettingsDir.Path

		g.Calculator = New CalculatorForm


		OpenContext("")
		SetAviSynthMenuText()
		' Runs before p.Codec is read on the next line.
		OpenProfile(Paths.SettingsDir.Path & "Standard.dvx", False)

		tbbEncoder.ImageIndex = p.Codec.ImageIndex

		Paths.AddPackages()

		DVXPluginHelp.Init()

		For Each Codec As Encoder In s.Codecs
			' A vfw codec is kept only when querying its FourCC returns a nonzero handle. Codecs
			' of any other type are always kept.
			If Codec.Type = "vfw" Then
				Dim hic As Integer
				hic = VFW.GetCodecHandle(Codec.FourCC, VFW.ICMODE.QUERY)
				If hic Then g.InstalledCodecs.Add(Codec)
				VFW.ICClose(hic)
			Else
				g.InstalledCodecs.Add(Codec)
			End If
		Next

		' Called only after g.InstalledCodecs has been filled.
		CodecMenu()
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Designer components are released only on an explicit Dispose, not during finalization.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Public WithEvents rbAviSynthMenu15 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu11 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu13 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu10 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu14 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu12 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu2 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu1 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu3 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu0 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu8 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu9 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu6 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu5 As System.Windows.Forms.RadioButton

	Public WithEvents rbAviSynthMenu7 As System.Windows.Forms.RadioButton

	Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

	Public WithEvents rbAviSynthMenu4 As System.Windows.Forms.RadioButton

	Public WithEvents bConfigAudio0 As System.Windows.Forms.Button

	Public WithEvents bConfigAudio1 As System.Windows.Forms.Button

#End Region

	Public _SkipCurrent As String
	Public _Block_clbSubtitles_ItemCheck As Boolean
	Public _Block_tbSource_TextChanged As Boolean

	Public _FormWait As WaitForm

	Public _AviSynthMenuCategories As ArrayList

	Public _AviSynthMenuCat0 As RadioButton()
	Public _AviSynthMenuCat1 As RadioButton()
	Public _AviSynthMenuCat2 As RadioButton()
	Public _AviSynthMenuCat3 As RadioButton()

	Private _CodecMenu As New Hashtable
	Public StartupSettingsDir As String
	Public GenericMenuItems As Hashtable

	Private WasActivated As Boolean
End Class
