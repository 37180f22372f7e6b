' Holds the program's persisted user settings as public fields, plus three typed key-value tables
' for loose string, boolean and integer options. Each field carries a Version tag. Fields with
' cheap defaults are set by initializers at construction, while the rest start as Nothing and get
' their defaults from Init. Init only fills fields that are still Nothing, so any value already in
' the object before the call survives it. The Set and Get methods share StringTable, BoolTable and
' IntTable, storing values untyped and converting them on the way out.
Imports System.Diagnostics
Imports System.Media.SystemSounds
Imports System.Windows.Forms
Imports System.Windows.Forms.DockStyle
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon
Imports System.Windows.Forms.SystemInformation
Imports VBLib
Imports VBLib.MenuSpace
Imports VBLib.Modul
Imports VBLib.OnlyOneSpace

''' <summary>
''' Marked Serializable, so every field's type, including the list, menu, profile and encoder
''' objects, must also be serializable for the whole object to be written out.
''' </summary>
<Serializable()> _
Public Class DVXSettings
	Implements IFieldSerializationObject

	#Region "<Settings with Version()>"
	#Region "<Settings from 1.1.1>"
	''' <summary>
	''' Each field declared here without New stays Nothing after construction until Init supplies
	''' its default; fields declared with New or an initial value are ready as soon as the object
	''' exists.
	''' </summary>
	<Version("111")> Public AssociatedFileTypes As StringList
	<Version("112")> Public AssociatedFileTypesContextMenu As New StringList
	<Version("111")> Public AviSynthFilterCategories As String()
	<Version("111")> Public AviSynthFilterViewMenu As Integer = 1
	<Version("121")> Public AviSynthMenu As AviSynthMenu
	<Version("111")> Public AviSynthMenuChangesOnlySelected As Boolean
	<Version("111")> Public AviSynthProfiles As ObjectList
	<Version("111")> Public AviSynthStayOnTop As Boolean = True
	''' <summary>
	''' Untyped Hashtable behind SetBool and GetBool. IntTable and StringTable play the same role
	''' for integers and strings, so a key set through one type is not visible through the others.
	''' </summary>
	<Version("111")> Public BoolTable As New Hashtable
	<Version("111")> Public CDDrive As String = ""
	<Version("111")> Public CDDriver As String = ""
	<Version("111")> Public CDDrivers As New StringList
	<Version("111")> Public CDDrives As New StringList
	<Version("112")> Public Codecs As ObjectList
	<Version("113")> Public ContextMenuPreview As GenericMenuItem
	<Version("111")> Public ExpandedAudio As Boolean
	<Version("111")> Public ExpandedDVD2AVI As Boolean
	<Version("111")> Public ExternalPreview As String
	<Version("112")> Public ForceEnglishHelp As Boolean = True
	<Version("111")> Public HidePreviewButtons As Boolean
	<Version("111")> Public InactivePlugins As New StringList
	<Version("111")> Public IntTable As New Hashtable
	''' <summary>
	''' Created empty at construction, so Init never needs to touch it; the same holds for the other
	''' fields initialized with New.
	''' </summary>
	<Version("112")> Public Jobs As New ObjectList()
	<Version("111")> Public KeysAVS As New ObjectList()
	<Version("111")> Public KeysMain As New ObjectList()
	<Version("111")> Public KeysPreview As New ObjectList()
	<Version("111")> Public LastBurnCommandlines As StringList
	<Version("111")> Public LastOverloadedFilter As New Hashtable
	<Version("111")> Public MainDialogToolbarText As Boolean
	<Version("118")> Public MainMenuMainForm As GenericMenuItem
	<Version("118")> Public MainMenuAviSynthEditor As GenericMenuItem
	<Version("111")> Public MostFrequentProfilesDir As New Hashtable
	<Version("111")> Public NeroDrivename As String = "D"
	<Version("111")> Public Paths As New Hashtable
	<Version("111")> Public PreviewWindowState As FormWindowState
	''' <summary>
	''' Starts at below-normal priority unless a stored value replaces it.
	''' </summary>
	<Version("111")> Public ProcessPriority As ProcessPriorityClass = ProcessPriorityClass.BelowNormal
	''' <summary>
	''' The proxy fields start as empty strings rather than Nothing, so readers get "" when nothing
	''' was configured.
	''' </summary>
	<Version("111")> Public ProxyDomain As String = ""
	<Version("111")> Public ProxyPassword As String = ""
	<Version("111")> Public ProxyPort As String = ""
	<Version("111")> Public ProxyUsername As String = ""
	<Version("111")> Public RecentFilePaths As New Hashtable
	<Version("111")> Public RecentProfiles As New StringList
	<Version("111")> Public RestrainShutdown As String = "KeyDVB"
	<Version("111")> Public StringTable As New Hashtable
	<Version("111")> Public TempFilesDelete As New StringList
	<Version("111")> Public TempFilesDeleteImmediately As Boolean
	<Version("111")> Public TempFilesMove As StringList
	<Version("111")> Public ToolbarButtonConfig As New StringList
	<Version("111")> Public WarningWrongPrograms As Boolean = True
	#End Region

	#Region "<Settings from 1.1.3>"
	''' <summary>
	''' Created at construction, so unlike the list fields in the later regions it never depends on
	''' Init.
	''' </summary>
	<Version("113")> Public WindowPositions As New WindowPositions
	#End Region

	#Region "<Settings from 1.1.2>"
	<Version("112")> Public Containers As StringList
	#End Region

	#Region "<Settings from 1.1.9>"
	<Version("119")> Public AudioProfiles As ObjectList
	#End Region

	#Region "<Settings from 1.1.1.1>"
	<Version("111")> Public WindowsToHide As StringList
	#End Region
	#End Region

	#Region "<DVXSettings>"

	''' <summary>
	''' Hashtable.Item adds the key or overwrites an existing entry, so setting the same key twice
	''' keeps only the last value. A Nothing key makes Hashtable throw, and nothing here catches it.
	''' </summary>
	Public Sub SetString(ByVal key As String, ByVal value As String)
		StringTable.Item(key) = value
	End Sub

	''' <summary>
	''' Same add-or-replace rule as SetString; the Boolean is stored boxed and read back through
	''' GetBool.
	''' </summary>
	Public Sub SetBool(ByVal key As String, ByVal value As Boolean)
		BoolTable.Item(key) = value
	End Sub

	''' <summary>
	''' Same add-or-replace rule; the value is stored boxed and converted back by CInt in GetInt.
	''' </summary>
	Public Sub SetInt(ByVal key As String, ByVal value As Integer)
		IntTable.Item(key) = value
	End Sub

	''' <summary>
	''' Any exception from the lookup or the conversion, such as one caused by a Nothing key, is
	''' turned into an empty string instead of reaching the caller.
	''' </summary>
	Public Function GetString(ByVal key As String) As String
		Try
			Return CStr(StringTable.Item(key))
		Catch
			Return ""
		End Try
	End Function

	''' <summary>
	''' A missing key yields Nothing from the Hashtable, and CBool(Nothing) is False, so an unset
	''' key and a stored False look the same. On an exception the empty Catch falls through to the
	''' end, and a VB function that ends without Return gives its type's default, again False.
	''' </summary>
	Public Function GetBool(ByVal key As String) As Boolean
		Try
			Return CBool(BoolTable.Item(key))
		Catch
		End Try
	End Function

	''' <summary>
	''' Same pattern as GetBool. A missing key or any exception ends as 0; for example, GetInt("x")
	''' before any SetInt("x", ...) returns 0.
	''' </summary>
	Public Function GetInt(ByVal key As String) As Integer
		Try
			Return CInt(IntTable.Item(key))
		Catch
		End Try
	End Function

	''' <summary>
	''' Gives a default to each field that has no initializer, testing every one for Nothing first.
	''' A second call therefore changes nothing, and values already present are never overwritten.
	''' </summary>
	Public Sub Init() Implements IFieldSerializationObject.Init
		#Region "<Checking Variables>"
		' The menu defaults come from calls on g rather than being built here; the three menu
		' fields at the end of Init follow the same rule.
		If AviSynthMenu Is Nothing Then AviSynthMenu = g.GetAviSynthMenu()
		' The default audio list has twelve entries. Each AudioSettings gets a display name, a
		' command line with percent-sign placeholders, a VirtualDub script fragment whose lines
		' end in NewLine, and a last number. That number equals the KBit/s figure in the name
		' (160, 128, 160, 90, 80) and is 0 for entries without one. The LameACM and Mux entries
		' leave the command line empty, while the AAC and Decode entries leave the script empty.
		If AudioProfiles Is Nothing Then
			AudioProfiles = New ObjectList(New Object() _
				 {New AudioSettings("%translate:Disabled%", "", "", 0), _
				  New AudioSettings("%translate:Calculate only the size%", "", "//", 0), _
				  New AudioSettings("MP3 CBR 160 KBit/s", _
				                    """%BeSweet.exe%"" " & _
				                    "-core( -input ""%input%"" " & _
				                    "-output ""%output%.mp3"" " & _
				                    "-logfile ""%logfile%"" ) " & _
				                    "-azid( -c normal -L -3db ) " & _
				                    "-ota( -hybridgain -d auto ) " & _
				                    "-lame( -p --alt-preset cbr %bitrate% )", _
				                    "VirtualDub.stream[0].SetSource(""%output%.mp3"",0x00000202,0);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, 160), _
				  New AudioSettings("MP3 VBR 128 KBit/s", _
				                    """%BeSweet.exe%"" " & _
				                    "-core( -input ""%input%"" " & _
				                    "-output ""%output%.mp3"" " & _
				                    "-logfile ""%logfile%"" ) " & _
				                    "-azid( -c normal -L -3db ) " & _
				                    "-ota( -hybridgain -d auto ) " & _
				                    "-lame( -p --alt-preset %bitrate% )", _
				                    "VirtualDub.stream[0].SetSource(""%output%.mp3"",0x00000202,1);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, 128), _
				  New AudioSettings("MP3 CBR 160 KBit/s (LameACM)", _
				                    "", _
				                    "VirtualDub.stream[0].SetSource(""%input%"",0x00000201);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(1);" & NewLine & _
				                    "VirtualDub.stream[0].SetConversion(0,0,0,0,0);" & NewLine & _
				                    "VirtualDub.stream[0].SetCompression(85,48000,2,0,20000,1,12,""AQAEAAAA4AEBAAAA"");" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, 160), _
				  New AudioSettings("Ogg Vorbis 90 KBit/s", _
				                    """%BeSweet.exe%"" " & _
				                    "-core( -input ""%input%"" " & _
				                    "-output ""%output%.ogg"" " & _
				                    "-logfile ""%logfile%"" ) " & _
				                    "-azid( -c normal -L -3db ) " & _
				                    "-ota( -hybridgain -d auto ) " & _
				                    "-ogg( -q 0.200 )", _
				                    "VirtualDub.stream[0].SetSource(""%output%.ogg"",0x00000204);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, 90), _
				  New AudioSettings("AAC HE 80 KBit/s", _
				                    """%BeSweet.exe%"" " & _
				                    "-core( -input ""%input%"" " & _
				                    "-output ""%output%.mp4"" " & _
				                    "-logfile ""%logfile%"" ) " & _
				                    "-azid( -c normal -L -3db ) " & _
				                    "-ota( -hybridgain -d auto ) " & _
				                    "-bsn( -2ch -vbr_normal )", _
				                    "", _
				                    80), _
				  New AudioSettings("Mux AC3", _
				                    "", _
				                    "VirtualDub.stream[0].SetSource(""%input%"",0x00000203,1);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, _
				                    0), _
				  New AudioSettings("Mux OGG", _
				                    "", _
				                    "VirtualDub.stream[0].SetSource(""%input%"",0x00000204);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, _
				                    0), _
				  New AudioSettings("Mux MP3 CBR", _
				                    "", _
				                    "VirtualDub.stream[0].SetSource(""%input%"",0x00000202,0);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, _
				                    0), _
				  New AudioSettings("Mux MP3 VBR", _
				                    "", _
				                    "VirtualDub.stream[0].SetSource(""%input%"",0x00000202,1);" & NewLine & _
				                    "VirtualDub.stream[0].AddComment(%LanguageID%,"""",""%LanguageString%"");" & NewLine & _
				                    "VirtualDub.stream[0].SetMode(0);" & NewLine & _
				                    "VirtualDub.stream[0].SetInterleave(1,500,1,0,%audio_skew%);" & NewLine, _
				                    0), _
				  New AudioSettings("%translate:Decode%", _
				                    """%BeSweet.exe%"" " & _
				                    "-core( -input ""%input%"" " & _
				                    "-output ""%output%.wav"" " & _
				                    "-logfile ""%logfile%"" -2ch ) " & _
				                    "-azid( -c normal -L -3db ) " & _
				                    "-ota( -hybridgain -d auto )", _
				                    "", _
				                    0)})
		End If
		' Defaults to the single extension dvx.
		If AssociatedFileTypes Is Nothing Then AssociatedFileTypes = New StringList("dvx")
		' Wildcard file-name patterns. The list is created only when none exists yet, so an
		' existing list is kept as it is.
		If TempFilesMove Is Nothing Then _
			TempFilesMove = New StringList("*.IFO", _
			                               "*.ajb", _
			                               "*.bat", _
			                               "*.chunks", _
			                               "*.vsrip", _
			                               "*.avs", _
			                               "*.vcf", _
			                               "*.pass", _
			                               "*_Credits*", _
			                               "*_FirstPass*", _
			                               "*_SecondPass*", _
			                               "*_FirstPass*", _
			                               "*_Movie*", _
			                               "*_BeSweet.log", _
			                               "*AutoCrop.log", _
			                               "*_DivX*", _
			                               "*_Temp*")
		' One default profile, whose script loads the source video and the first audio file
		' through placeholders and joins them with AudioDub.
		If AviSynthProfiles Is Nothing Then AviSynthProfiles = New ObjectList( _
			New AviSynthProfile("AudioDub", _
			                    "Video=MPEG2Source(""%source_file%"")" & NewLine & _
			                    "Audio=WAVSource(""%audio_file1%"")" & NewLine & _
			                    "AudioDub(Video,Audio)"))
		' Starts with the XviD and DivX defaults from Encoder, then adds three encoders built from
		' fixed arguments. Only the On2 VP6 entry puts a placeholder, %kbytes_per_sec%, at the end
		' of its comma-separated string, where the other two have a fixed value.
		If Codecs Is Nothing Then Codecs = New ObjectList(Encoder.GetXviDDefaults(), _
			                                              Encoder.GetDivXDefaults(), _
			                                              New Encoder("Windows Media", "", "wmv3", _
			                                                          "0x33766d77,0,10000,0", _
			                                                          2, 2, RegRoot.ClassesRoot, "vfw", 19), _
			                                              New Encoder("Rududu", "", "rud0", _
			                                                          "0x30647572,0,10000,0", _
			                                                          2, 2, RegRoot.ClassesRoot, "vfw", 16), _
			                                              New Encoder("On2 VP6", "", "vp61", _
			                                                          "0x31367076,0,10000,%kbytes_per_sec%", _
			                                                          2, 2, RegRoot.ClassesRoot, "vfw", 20))
		' A single cdrdao write command line, with device, driver and target paths left as
		' placeholders.
		If LastBurnCommandlines Is Nothing Then _
			LastBurnCommandlines = New StringList("""%cdrdao%"" write --device %device% --driver %driver% --overburn --eject ""%target_dir%\%target_name%.toc""")
		' The path is joined by plain concatenation, so no separator is inserted between
		' CommonDirs.Programs and the folder name.
		If ExternalPreview Is Nothing Then ExternalPreview = CommonDirs.Programs & "Windows Media Player\mplayer2.exe"
		' Six category names are preset as a plain array rather than a StringList.
		If AviSynthFilterCategories Is Nothing Then AviSynthFilterCategories = New String() {"???", "Resize", "Noise", "Source", "Sharpen", "Deinterlace"}
		' Four container extensions are preset.
		If Containers Is Nothing Then Containers = New StringList("avi", "ogm", "mkv", "mp4")
		' Two window names are listed by default.
		If WindowsToHide Is Nothing Then WindowsToHide = New StringList("BeSweet", "VirtualDub")
		If MainMenuMainForm Is Nothing Then _
			MainMenuMainForm = g.GetMainDialogMainMenu
		If MainMenuAviSynthEditor Is Nothing Then _
			MainMenuAviSynthEditor = g.GetAviSynthEditorMainMenu
		If ContextMenuPreview Is Nothing Then ContextMenuPreview = g.GetPreviewMenu

		#End Region
	End Sub

	#End Region

End Class
