' Holds application-wide state and helpers for a video encoding front end built around AviSynth
' scripts. The public fields keep forms, filter data, language tables and macro names that other
' code reads. The menu builders return DVXMenuItem trees for the main window, the AviSynth editor
' and the preview dialog. SolveMacros turns script text with %name% tokens into concrete values,
' and WriteAVSScripts uses it to write the .avs files beside the source. Most helpers read or
' change crop, size and bitrate values in p and then refresh g.Calculator, and AutoCrop relies on
' WriteAVSScripts having written the _Source.avs it opens.
Imports DVX.AviSynth
Imports Type = System.Type
Imports Microsoft.Win32
Imports VBLib
Imports VBLib.MenuSpace
Imports System.CodeDom.Compiler
Imports DVX.NSShutdown
Imports System.Text.RegularExpressions

''' <summary>
''' State lives in public instance fields, not Shared ones, so it is common only to callers that
''' hold the same instance. Several methods go through g.SolveMacros, g.Main or g.Calculator rather
''' than through members of Me, so they depend on g being set.
''' </summary>
Public Class [Global]

	Public Language As String = ""
	Public Tooltip As ToolTip
	Public FilterNames As New StringList
	Public Filters As New FilterCollection
	Public Plugins As New ArrayList
	''' <summary>
	''' FixMod, AutoResize and SmartCrop reach this form through g.Calculator, refreshing its
	''' controls or writing its target boxes after changing crop or size.
	''' </summary>
	Public Calculator As CalculatorForm
	''' <summary>
	''' ShutdownPC closes this form and SetCredits calls its AddTrim, both through g.Main.
	''' </summary>
	Public Main As MainForm
	Public Encode As LogForm
	''' <summary>
	''' StartPerformanceTest saves the tick count here and ShowPerformanceTestResult subtracts it.
	''' The field is Int64 while Environment.TickCount is Int32, so the subtraction is done in 64
	''' bits.
	''' </summary>
	Private PerformanceTestStart As Int64
	Public IsActive, IsAudioActive As Boolean
	''' <summary>
	''' When True, ShutdownPC returns at once, without closing the main form or starting any power
	''' action.
	''' </summary>
	Public IsJob As Boolean = False

	''' <summary>
	''' Starts as Disabled, and ShutdownPC does nothing in that state. Otherwise ShutdownPC reads it
	''' to choose between power off, standby and hibernate.
	''' </summary>
	Public ShutdownState As ShutdownState = DVX.ShutdownState.Disabled
	Public PreviewPosition, PreviewLastPosition As Int32
	''' <summary>
	''' The bound 15 gives sixteen slots, indexes 0 to 15, each Nothing until filled.
	''' </summary>
	Public AVSRadioButtons(15) As RadioButton
	Public FilterTreeNodesByPlugin() As TreeNode
	Public FilterTreeNodesAll() As TreeNode
	Public InstalledCodecs As New ArrayList
	Public FilterTreeNodesByCategory() As TreeNode
	Public MinimizedWindows As Boolean
	''' <summary>
	''' Names of the tokens that SolveMacros replaces, written without the surrounding percent
	''' signs. SolveMacros also handles %source_files_comma_separated_no_quotes%, %package:...% and
	''' %translate:...%, which this list does not hold. Adding a token therefore means changing both
	''' places.
	''' </summary>
	Public Macros() As String = New String() {"target_width", "target_height", "target_seconds", _
												"target_frames", "target_rate", "target_megabyte", _
												"target_kilobyte", "target_file", "target_dir", "target_name", _
												"source_width", "source_height", "source_seconds", _
												"source_frames", "source_rate", "source_file", _
												"source_files_comma_separated", "source_files_blank_separated", _
												"source_dir", "source_name", "crop_width", "crop_height", _
												"left", "top", "right", "bottom", "video_bitrate", "audio_bitrate", _
												"audio_file1", "audio_file2", "subtitle_file1", "subtitle_file2", _
												"dvx_dir", "demux_target_dir", "avisynth_plugin_dir", "system_dir", "settings_dir", _
												"programs_dir", "credits_start", "version", "compressibility"}

	''' <summary>
	''' Each row is a name and a two-letter code, with the three-letter code left empty. The first
	''' row has two spaces as its code and the last row has an empty code. Some languages appear
	''' twice under different codes: Hebrew as he and iw, Indonesian as id and in, Yiddish as ji and
	''' yi. GetLanguage scans in order and takes the first row whose name matches, while IsLanguage
	''' checks every row that shares the two-letter code.
	''' </summary>
	Public LanguageItemsHelp As LanguageItem() = {New LanguageItem("Not Specified", "", "  "), _
							 New LanguageItem("Afar", "", "aa"), _
							 New LanguageItem("Abkhazian", "", "ab"), _
							 New LanguageItem("Afrikaans", "", "af"), _
							 New LanguageItem("Amharic", "", "am"), _
							 New LanguageItem("Arabic", "", "ar"), _
							 New LanguageItem("Assamese", "", "as"), _
							 New LanguageItem("Aymara", "", "ay"), _
							 New LanguageItem("Azerbaijani", "", "az"), _
							 New LanguageItem("Bashkir", "", "ba"), _
							 New LanguageItem("Byelorussian", "", "be"), _
							 New LanguageItem("Bulgarian", "", "bg"), _
							 New LanguageItem("Bihari", "", "bh"), _
							 New LanguageItem("Bislama", "", "bi"), _
							 New LanguageItem("Bengali; Bangla", "", "bn"), _
							 New LanguageItem("Tibetan", "", "bo"), _
							 New LanguageItem("Breton", "", "br"), _
							 New LanguageItem("Catalan", "", "ca"), _
							 New LanguageItem("Corsican", "", "co"), _
							 New LanguageItem("Czech(Ceske)", "", "cs"), _
							 New LanguageItem("Welsh", "", "cy"), _
							 New LanguageItem("Dansk", "", "da"), _
							 New LanguageItem("Deutsch", "", "de"), _
							 New LanguageItem("Bhutani", "", "dz"), _
							 New LanguageItem("Greek", "", "el"), _
							 New LanguageItem("English", "", "en"), _
							 New LanguageItem("Esperanto", "", "eo"), _
							 New LanguageItem("Espanol", "", "es"), _
							 New LanguageItem("Estonian", "", "et"), _
							 New LanguageItem("Basque", "", "eu"), _
							 New LanguageItem("Persian", "", "fa"), _
							 New LanguageItem("Suomi", "", "fi"), _
							 New LanguageItem("Fiji", "", "fj"), _
							 New LanguageItem("Faroese", "", "fo"), _
							 New LanguageItem("Francais", "", "fr"), _
							 New LanguageItem("Frisian", "", "fy"), _
							 New LanguageItem("Irish", "", "ga"), _
							 New LanguageItem("Scots Gaelic", "", "gd"), _
							 New LanguageItem("Galician", "", "gl"), _
							 New LanguageItem("Guarani", "", "gn"), _
							 New LanguageItem("Gujarati", "", "gu"), _
							 New LanguageItem("Hausa", "", "ha"), _
							 New LanguageItem("Hebrew", "", "he"), _
							 New LanguageItem("Hindi", "", "hi"), _
							 New LanguageItem("Hrvatski", "", "hr"), _
							 New LanguageItem("Magyar", "", "hu"), _
							 New LanguageItem("Armenian", "", "hy"), _
							 New LanguageItem("Interlingua", "", "ia"), _
							 New LanguageItem("Indonesian", "", "id"), _
							 New LanguageItem("Interlingue", "", "ie"), _
							 New LanguageItem("Inupiak", "", "ik"), _
							 New LanguageItem("Indonesian", "", "in"), _
							 New LanguageItem("Islenska", "", "is"), _
							 New LanguageItem("Italiano", "", "it"), _
							 New LanguageItem("Inuktitut", "", "iu"), _
							 New LanguageItem("Hebrew", "", "iw"), _
							 New LanguageItem("Japanese", "", "ja"), _
							 New LanguageItem("Yiddish", "", "ji"), _
							 New LanguageItem("Javanese", "", "jw"), _
							 New LanguageItem("Georgian", "", "ka"), _
							 New LanguageItem("Kazakh", "", "kk"), _
							 New LanguageItem("Greenlandic", "", "kl"), _
							 New LanguageItem("Cambodian", "", "km"), _
							 New LanguageItem("Kannada", "", "kn"), _
							 New LanguageItem("Korean", "", "ko"), _
							 New LanguageItem("Kashmiri", "", "ks"), _
							 New LanguageItem("Kurdish", "", "ku"), _
							 New LanguageItem("Kirghiz", "", "ky"), _
							 New LanguageItem("Latin", "", "la"), _
							 New LanguageItem("Lingala", "", "ln"), _
							 New LanguageItem("Laothian", "", "lo"), _
							 New LanguageItem("Lithuanian", "", "lt"), _
							 New LanguageItem("Latvian, Lettish", "", "lv"), _
							 New LanguageItem("Malagasy", "", "mg"), _
							 New LanguageItem("Maori", "", "mi"), _
							 New LanguageItem("Macedonian", "", "mk"), _
							 New LanguageItem("Malayalam", "", "ml"), _
							 New LanguageItem("Mongolian", "", "mn"), _
							 New LanguageItem("Moldavian", "", "mo"), _
							 New LanguageItem("Marathi", "", "mr"), _
							 New LanguageItem("Malay", "", "ms"), _
							 New LanguageItem("Maltese", "", "mt"), _
							 New LanguageItem("Burmese", "", "my"), _
							 New LanguageItem("Nauru", "", "na"), _
							 New LanguageItem("Nepali", "", "ne"), _
							 New LanguageItem("Nederlands", "", "nl"), _
							 New LanguageItem("Norsk", "", "no"), _
							 New LanguageItem("Occitan", "", "oc"), _
							 New LanguageItem("(Afan) Oromo", "", "om"), _
							 New LanguageItem("Oriya", "", "or"), _
							 New LanguageItem("Punjabi", "", "pa"), _
							 New LanguageItem("Polish", "", "pl"), _
							 New LanguageItem("Pashto, Pushto", "", "ps"), _
							 New LanguageItem("Portugues", "", "pt"), _
							 New LanguageItem("Quechua", "", "qu"), _
							 New LanguageItem("Rhaeto-Romance", "", "rm"), _
							 New LanguageItem("Kirundi", "", "rn"), _
							 New LanguageItem("Romanian", "", "ro"), _
							 New LanguageItem("Russian", "", "ru"), _
							 New LanguageItem("Kinyarwanda", "", "rw"), _
							 New LanguageItem("Sanskrit", "", "sa"), _
							 New LanguageItem("Sindhi", "", "sd"), _
							 New LanguageItem("Sangho", "", "sg"), _
							 New LanguageItem("Serbo-Croatian", "", "sh"), _
							 New LanguageItem("Sinhalese", "", "si"), _
							 New LanguageItem("Slovak", "", "sk"), _
							 New LanguageItem("Slovenian", "", "sl"), _
							 New LanguageItem("Samoan", "", "sm"), _
							 New LanguageItem("Shona", "", "sn"), _
							 New LanguageItem("Somali", "", "so"), _
							 New LanguageItem("Albanian", "", "sq"), _
							 New LanguageItem("Serbian", "", "sr"), _
							 New LanguageItem("Siswati", "", "ss"), _
							 New LanguageItem("Sesotho", "", "st"), _
							 New LanguageItem("Sundanese", "", "su"), _
							 New LanguageItem("Svenska", "", "sv"), _
							 New LanguageItem("Swahili", "", "sw"), _
							 New LanguageItem("Tamil", "", "ta"), _
							 New LanguageItem("Telugu", "", "te"), _
							 New LanguageItem("Tajik", "", "tg"), _
							 New LanguageItem("Thai", "", "th"), _
							 New LanguageItem("Tigrinya", "", "ti"), _
							 New LanguageItem("Turkmen", "", "tk"), _
							 New LanguageItem("Tagalog", "", "tl"), _
							 New LanguageItem("Setswana", "", "tn"), _
							 New LanguageItem("Tonga", "", "to"), _
							 New LanguageItem("Turkish", "", "tr"), _
							 New LanguageItem("Tsonga", "", "ts"), _
							 New LanguageItem("Tatar", "", "tt"), _
							 New LanguageItem("Twi", "", "tw"), _
							 New LanguageItem("Uighur", "", "ug"), _
							 New LanguageItem("Ukrainian", "", "uk"), _
							 New LanguageItem("Urdu", "", "ur"), _
							 New LanguageItem("Uzbek", "", "uz"), _
							 New LanguageItem("Vietnamese", "", "vi"), _
							 New LanguageItem("Volapuk", "", "vo"), _
							 New LanguageItem("Wolof", "", "wo"), _
							 New LanguageItem("Xhosa", "", "xh"), _
							 New LanguageItem("Yiddish", "", "yi"), _
							 New LanguageItem("Yoruba", "", "yo"), _
							 New LanguageItem("Zhuang", "", "za"), _
							 New LanguageItem("Chinese", "", "zh"), _
							 New LanguageItem("Zulu", "", "zu"), _
							 New LanguageItem("???", "", "")}

	''' <summary>
	''' Each row is a name, a three-letter code and a two-letter code. A row with an empty name
	''' carries an alternate three-letter code for the language just above it, as Albanian alb is
	''' followed by sqi, both with sq. Many languages also appear under more than one name with the
	''' same codes, such as Dutch; Flemish and Flemish; Dutch. An empty two-letter code marks a
	''' language that has only a three-letter code.
	''' </summary>
	Public LanguageItems As LanguageItem() = {New LanguageItem("Abkhazian", "abk", "ab"), _
								New LanguageItem("Achinese", "ace", ""), _
								New LanguageItem("Acoli", "ach", ""), _
								New LanguageItem("Adangme", "ada", ""), _
								New LanguageItem("Afar", "aar", "aa"), _
								New LanguageItem("Afrihili", "afh", ""), _
								New LanguageItem("Afrikaans", "afr", "af"), _
								New LanguageItem("Afro-Asiatic (Other)", "afa", ""), _
								New LanguageItem("Akan", "aka", "ak"), _
								New LanguageItem("Akkadian", "akk", ""), _
								New LanguageItem("Albanian", "alb", "sq"), _
								New LanguageItem("", "sqi", "sq"), _
								New LanguageItem("Aleut", "ale", ""), _
								New LanguageItem("Algonquian languages", "alg", ""), _
								New LanguageItem("Altaic (Other)", "tut", ""), _
								New LanguageItem("Amharic", "amh", "am"), _
								New LanguageItem("Apache languages", "apa", ""), _
								New LanguageItem("Arabic", "ara", "ar"), _
								New LanguageItem("Aragonese", "arg", "an"), _
								New LanguageItem("Aramaic", "arc", ""), _
								New LanguageItem("Arapaho", "arp", ""), _
								New LanguageItem("Araucanian", "arn", ""), _
								New LanguageItem("Arawak", "arw", ""), _
								New LanguageItem("Armenian", "arm", "hy"), _
								New LanguageItem("", "hye", "hy"), _
								New LanguageItem("Artificial (Other)", "art", ""), _
								New LanguageItem("Assamese", "asm", "as"), _
								New LanguageItem("Asturian; Bable", "ast", ""), _
								New LanguageItem("Athapascan languages", "ath", ""), _
								New LanguageItem("Australian languages", "aus", ""), _
								New LanguageItem("Austronesian (Other)", "map", ""), _
								New LanguageItem("Avaric", "ava", "av"), _
								New LanguageItem("Avestan", "ave", "ae"), _
								New LanguageItem("Awadhi", "awa", ""), _
								New LanguageItem("Aymara", "aym", "ay"), _
								New LanguageItem("Azerbaijani", "aze", "az"), _
								New LanguageItem("Bable; Asturian", "ast", ""), _
								New LanguageItem("Balinese", "ban", ""), _
								New LanguageItem("Baltic (Other)", "bat", ""), _
								New LanguageItem("Baluchi", "bal", ""), _
								New LanguageItem("Bambara", "bam", "bm"), _
								New LanguageItem("Bamileke languages", "bai", ""), _
								New LanguageItem("Banda", "bad", ""), _
								New LanguageItem("Bantu (Other)", "bnt", ""), _
								New LanguageItem("Basa", "bas", ""), _
								New LanguageItem("Bashkir", "bak", "ba"), _
								New LanguageItem("Basque", "baq", "eu"), _
								New LanguageItem("", "eus", "eu"), _
								New LanguageItem("Batak (Indonesia)", "btk", ""), _
								New LanguageItem("Beja", "bej", ""), _
								New LanguageItem("Belarusian", "bel", "be"), _
								New LanguageItem("Bemba", "bem", ""), _
								New LanguageItem("Bengali", "ben", "bn"), _
								New LanguageItem("Berber (Other)", "ber", ""), _
								New LanguageItem("Bhojpuri", "bho", ""), _
								New LanguageItem("Bihari", "bih", "bh"), _
								New LanguageItem("Bikol", "bik", ""), _
								New LanguageItem("Bini", "bin", ""), _
								New LanguageItem("Bislama", "bis", "bi"), _
								New LanguageItem("Bokmål, Norwegian; Norwegian Bokmål", "nob", "nb"), _
								New LanguageItem("Bosnian", "bos", "bs"), _
								New LanguageItem("Braj", "bra", ""), _
								New LanguageItem("Breton", "bre", "br"), _
								New LanguageItem("Buginese", "bug", ""), _
								New LanguageItem("Bulgarian", "bul", "bg"), _
								New LanguageItem("Buriat", "bua", ""), _
								New LanguageItem("Burmese", "bur", "my"), _
								New LanguageItem("", "mya", "my"), _
								New LanguageItem("Caddo", "cad", ""), _
								New LanguageItem("Carib", "car", ""), _
								New LanguageItem("Castilian; Spanish", "spa", "es"), _
								New LanguageItem("Catalan", "cat", "ca"), _
								New LanguageItem("Caucasian (Other)", "cau", ""), _
								New LanguageItem("Cebuano", "ceb", ""), _
								New LanguageItem("Celtic (Other)", "cel", ""), _
								New LanguageItem("Central American Indian (Other)", "cai", ""), _
								New LanguageItem("Chagatai", "chg", ""), _
								New LanguageItem("Chamic languages", "cmc", ""), _
								New LanguageItem("Chamorro", "cha", "ch"), _
								New LanguageItem("Chechen", "che", "ce"), _
								New LanguageItem("Cherokee", "chr", ""), _
								New LanguageItem("Chewa; Chichewa; Nyanja", "nya", "ny"), _
								New LanguageItem("Cheyenne", "chy", ""), _
								New LanguageItem("Chibcha", "chb", ""), _
								New LanguageItem("Chichewa; Chewa; Nyanja", "nya", "ny"), _
								New LanguageItem("Chinese", "chi", "zh"), _
								New LanguageItem("", "zho", "zh"), _
								New LanguageItem("Chinook jargon", "chn", ""), _
								New LanguageItem("Chipewyan", "chp", ""), _
								New LanguageItem("Choctaw", "cho", ""), _
								New LanguageItem("Chuang; Zhuang", "zha", "za"), _
								New LanguageItem("Church Slavic; Slavonic; Church Slavonic; Old Bulgarian; Old Church Slavonic", "chu", "cu"), _
								New LanguageItem("Church Slavonic; Church Slavic; Old Slavonic; Old Bulgarian; Old Church Slavonic", "chu", "cu"), _
								New LanguageItem("Chuukese", "chk", ""), _
								New LanguageItem("Chuvash", "chv", "cv"), _
								New LanguageItem("Coptic", "cop", ""), _
								New LanguageItem("Cornish", "cor", "kw"), _
								New LanguageItem("Corsican", "cos", "co"), _
								New LanguageItem("Cree", "cre", "cr"), _
								New LanguageItem("Creek", "mus", ""), _
								New LanguageItem("Creoles and pidgins (Other)", "crp", ""), _
								New LanguageItem("Creoles and pidgins, English-based (Other)", "cpe", ""), _
								New LanguageItem("Creoles and pidgins, French-based (Other)", "cpf", ""), _
								New LanguageItem("Creoles and pidgins, Portuguese-based (Other)", "cpp", ""), _
								New LanguageItem("Croatian", "scr", "hr"), _
								New LanguageItem("", "hrv", "hr"), _
								New LanguageItem("Cushitic (Other)", "cus", ""), _
								New LanguageItem("Czech", "cze", "cs"), _
								New LanguageItem("", "ces", "cs"), _
								New LanguageItem("Dakota", "dak", ""), _
								New LanguageItem("Danish", "dan", "da"), _
								New LanguageItem("Dargwa", "dar", ""), _
								New LanguageItem("Dayak", "day", ""), _
								New LanguageItem("Delaware", "del", ""), _
								New LanguageItem("Dinka", "din", ""), _
								New LanguageItem("Divehi", "div", "dv"), _
								New LanguageItem("Dogri", "doi", ""), _
								New LanguageItem("Dogrib", "dgr", ""), _
								New LanguageItem("Dravidian (Other)", "dra", ""), _
								New LanguageItem("Duala", "dua", ""), _
								New LanguageItem("Dutch; Flemish", "dut", "nl"), _
								New LanguageItem("", "nld", "nl"), _
								New LanguageItem("Dutch, Middle (ca. 1050-1350)", "dum", ""), _
								New LanguageItem("Dyula", "dyu", ""), _
								New LanguageItem("Dzongkha", "dzo", "dz"), _
								New LanguageItem("Efik", "efi", ""), _
								New LanguageItem("Egyptian (Ancient)", "egy", ""), _
								New LanguageItem("Ekajuk", "eka", ""), _
								New LanguageItem("Elamite", "elx", ""), _
								New LanguageItem("English", "eng", "en"), _
								New LanguageItem("English, Middle (1100-1500)", "enm", ""), _
								New LanguageItem("English, Old (ca.450-1100)", "ang", ""), _
								New LanguageItem("Esperanto", "epo", "eo"), _
								New LanguageItem("Estonian", "est", "et"), _
								New LanguageItem("Ewe", "ewe", "ee"), _
								New LanguageItem("Ewondo", "ewo", ""), _
								New LanguageItem("Fang", "fan", ""), _
								New LanguageItem("Fanti", "fat", ""), _
								New LanguageItem("Faroese", "fao", "fo"), _
								New LanguageItem("Fijian", "fij", "fj"), _
								New LanguageItem("Finnish", "fin", "fi"), _
								New LanguageItem("Finno-Ugrian (Other)", "fiu", ""), _
								New LanguageItem("Flemish; Dutch", "dut", "nl"), _
								New LanguageItem("", "nld", "nl"), _
								New LanguageItem("Fon", "fon", ""), _
								New LanguageItem("French", "fre", "fr"), _
								New LanguageItem("", "fra", "fr"), _
								New LanguageItem("French, Middle (ca.1400-1600)", "frm", ""), _
								New LanguageItem("French, Old (842-ca.1400)", "fro", ""), _
								New LanguageItem("Frisian", "fry", "fy"), _
								New LanguageItem("Friulian", "fur", ""), _
								New LanguageItem("Fulah", "ful", "ff"), _
								New LanguageItem("Ga", "gaa", ""), _
								New LanguageItem("Gaelic; Scottish Gaelic", "gla", "gd"), _
								New LanguageItem("Gallegan", "glg", "gl"), _
								New LanguageItem("Ganda", "lug", "lg"), _
								New LanguageItem("Gayo", "gay", ""), _
								New LanguageItem("Gbaya", "gba", ""), _
								New LanguageItem("Geez", "gez", ""), _
								New LanguageItem("Georgian", "geo", "ka"), _
								New LanguageItem("", "kat", "ka"), _
								New LanguageItem("German", "ger", "de"), _
								New LanguageItem("", "deu", "de"), _
								New LanguageItem("German, Low; Saxon, Low; Low German; Low Saxon", "nds", ""), _
								New LanguageItem("German, Middle High (ca.1050-1500)", "gmh", ""), _
								New LanguageItem("German, Old High (ca.750-1050)", "goh", ""), _
								New LanguageItem("Germanic (Other)", "gem", ""), _
								New LanguageItem("Gikuyu; Kikuyu", "kik", "ki"), _
								New LanguageItem("Gilbertese", "gil", ""), _
								New LanguageItem("Gondi", "gon", ""), _
								New LanguageItem("Gorontalo", "gor", ""), _
								New LanguageItem("Gothic", "got", ""), _
								New LanguageItem("Grebo", "grb", ""), _
								New LanguageItem("Greek, Ancient (to 1453)", "grc", ""), _
								New LanguageItem("Greek, Modern (1453-)", "gre", "el"), _
								New LanguageItem("", "ell", "el"), _
								New LanguageItem("Greenlandic; Kalaallisut", "kal", "kl"), _
								New LanguageItem("Guarani", "grn", "gn"), _
								New LanguageItem("Gujarati", "guj", "gu"), _
								New LanguageItem("Gwich´in", "gwi", ""), _
								New LanguageItem("Haida", "hai", ""), _
								New LanguageItem("Hausa", "hau", "ha"), _
								New LanguageItem("Hawaiian", "haw", ""), _
								New LanguageItem("Hebrew", "heb", "he"), _
								New LanguageItem("Herero", "her", "hz"), _
								New LanguageItem("Hiligaynon", "hil", ""), _
								New LanguageItem("Himachali", "him", ""), _
								New LanguageItem("Hindi", "hin", "hi"), _
								New LanguageItem("Hiri Motu", "hmo", "ho"), _
								New LanguageItem("Hittite", "hit", ""), _
								New LanguageItem("Hmong", "hmn", ""), _
								New LanguageItem("Hungarian", "hun", "hu"), _
								New LanguageItem("Hupa", "hup", ""), _
								New LanguageItem("Iban", "iba", ""), _
								New LanguageItem("Icelandic", "ice", "is"), _
								New LanguageItem("", "isl", "is"), _
								New LanguageItem("Ido", "ido", "io"), _
								New LanguageItem("Igbo", "ibo", "ig"), _
								New LanguageItem("Ijo", "ijo", ""), _
								New LanguageItem("Iloko", "ilo", ""), _
								New LanguageItem("Inari Sami", "smn", ""), _
								New LanguageItem("Indic (Other)", "inc", ""), _
								New LanguageItem("Indo-European (Other)", "ine", ""), _
								New LanguageItem("Indonesian", "ind", "id"), _
								New LanguageItem("Ingush", "inh", ""), _
								New LanguageItem("Interlingua (International Auxiliary Language Association)", "ina", "ia"), _
								New LanguageItem("Interlingue", "ile", "ie"), _
								New LanguageItem("Inuktitut", "iku", "iu"), _
								New LanguageItem("Inupiaq", "ipk", "ik"), _
								New LanguageItem("Iranian (Other)", "ira", ""), _
								New LanguageItem("Irish", "gle", "ga"), _
								New LanguageItem("Irish, Middle (900-1200)", "mga", ""), _
								New LanguageItem("Irish, Old (to 900)", "sga", ""), _
								New LanguageItem("Iroquoian languages", "iro", ""), _
								New LanguageItem("Italian", "ita", "it"), _
								New LanguageItem("Japanese", "jpn", "ja"), _
								New LanguageItem("Javanese", "jav", "jv"), _
								New LanguageItem("Judeo-Arabic", "jrb", ""), _
								New LanguageItem("Judeo-Persian", "jpr", ""), _
								New LanguageItem("Kabardian", "kbd", ""), _
								New LanguageItem("Kabyle", "kab", ""), _
								New LanguageItem("Kachin", "kac", ""), _
								New LanguageItem("Kalaallisut; Greenlandic", "kal", "kl"), _
								New LanguageItem("Kamba", "kam", ""), _
								New LanguageItem("Kannada", "kan", "kn"), _
								New LanguageItem("Kanuri", "kau", "kr"), _
								New LanguageItem("Kara-Kalpak", "kaa", ""), _
								New LanguageItem("Karen", "kar", ""), _
								New LanguageItem("Kashmiri", "kas", "ks"), _
								New LanguageItem("Kawi", "kaw", ""), _
								New LanguageItem("Kazakh", "kaz", "kk"), _
								New LanguageItem("Khasi", "kha", ""), _
								New LanguageItem("Khmer", "khm", "km"), _
								New LanguageItem("Khoisan (Other)", "khi", ""), _
								New LanguageItem("Khotanese", "kho", ""), _
								New LanguageItem("Kikuyu; Gikuyu", "kik", "ki"), _
								New LanguageItem("Kimbundu", "kmb", ""), _
								New LanguageItem("Kinyarwanda", "kin", "rw"), _
								New LanguageItem("Kirghiz", "kir", "ky"), _
								New LanguageItem("Komi", "kom", "kv"), _
								New LanguageItem("Kongo", "kon", "kg"), _
								New LanguageItem("Konkani", "kok", ""), _
								New LanguageItem("Korean", "kor", "ko"), _
								New LanguageItem("Kosraean", "kos", ""), _
								New LanguageItem("Kpelle", "kpe", ""), _
								New LanguageItem("Kru", "kro", ""), _
								New LanguageItem("Kuanyama; Kwanyama", "kua", "kj"), _
								New LanguageItem("Kumyk", "kum", ""), _
								New LanguageItem("Kurdish", "kur", "ku"), _
								New LanguageItem("Kurukh", "kru", ""), _
								New LanguageItem("Kutenai", "kut", ""), _
								New LanguageItem("Kwanyama, Kuanyama", "kua", "kj"), _
								New LanguageItem("Ladino", "lad", ""), _
								New LanguageItem("Lahnda", "lah", ""), _
								New LanguageItem("Lamba", "lam", ""), _
								New LanguageItem("Lao", "lao", "lo"), _
								New LanguageItem("Latin", "lat", "la"), _
								New LanguageItem("Latvian", "lav", "lv"), _
								New LanguageItem("Letzeburgesch; Luxembourgish", "ltz", "lb"), _
								New LanguageItem("Lezghian", "lez", ""), _
								New LanguageItem("Limburgan; Limburger; Limburgish", "lim", "li"), _
								New LanguageItem("Limburger; Limburgan; Limburgish;", "lim", "li"), _
								New LanguageItem("Limburgish; Limburger; Limburgan", "lim", "li"), _
								New LanguageItem("Lingala", "lin", "ln"), _
								New LanguageItem("Lithuanian", "lit", "lt"), _
								New LanguageItem("Low German; Low Saxon; German, Low; Saxon, Low", "nds", ""), _
								New LanguageItem("Low Saxon; Low German; Saxon, Low; German, Low", "nds", ""), _
								New LanguageItem("Lozi", "loz", ""), _
								New LanguageItem("Luba-Katanga", "lub", "lu"), _
								New LanguageItem("Luba-Lulua", "lua", ""), _
								New LanguageItem("Luiseno", "lui", ""), _
								New LanguageItem("Lule Sami", "smj", ""), _
								New LanguageItem("Lunda", "lun", ""), _
								New LanguageItem("Luo (Kenya and Tanzania)", "luo", ""), _
								New LanguageItem("Lushai", "lus", ""), _
								New LanguageItem("Luxembourgish; Letzeburgesch", "ltz", "lb"), _
								New LanguageItem("Macedonian", "mac", "mk"), _
								New LanguageItem("", "mkd", "mk"), _
								New LanguageItem("Madurese", "mad", ""), _
								New LanguageItem("Magahi", "mag", ""), _
								New LanguageItem("Maithili", "mai", ""), _
								New LanguageItem("Makasar", "mak", ""), _
								New LanguageItem("Malagasy", "mlg", "mg"), _
								New LanguageItem("Malay", "may", "ms"), _
								New LanguageItem("", "msa", "ms"), _
								New LanguageItem("Malayalam", "mal", "ml"), _
								New LanguageItem("Maltese", "mlt", "mt"), _
								New LanguageItem("Manchu", "mnc", ""), _
								New LanguageItem("Mandar", "mdr", ""), _
								New LanguageItem("Mandingo", "man", ""), _
								New LanguageItem("Manipuri", "mni", ""), _
								New LanguageItem("Manobo languages", "mno", ""), _
								New LanguageItem("Manx", "glv", "gv"), _
								New LanguageItem("Maori", "mao", "mi"), _
								New LanguageItem("", "mri", "mi"), _
								New LanguageItem("Marathi", "mar", "mr"), _
								New LanguageItem("Mari", "chm", ""), _
								New LanguageItem("Marshallese", "mah", "mh"), _
								New LanguageItem("Marwari", "mwr", ""), _
								New LanguageItem("Masai", "mas", ""), _
								New LanguageItem("Mayan languages", "myn", ""), _
								New LanguageItem("Mende", "men", ""), _
								New LanguageItem("Micmac", "mic", ""), _
								New LanguageItem("Minangkabau", "min", ""), _
								New LanguageItem("Miscellaneous languages", "mis", ""), _
								New LanguageItem("Mohawk", "moh", ""), _
								New LanguageItem("Moldavian", "mol", "mo"), _
								New LanguageItem("Mon-Khmer (Other)", "mkh", ""), _
								New LanguageItem("Mongo", "lol", ""), _
								New LanguageItem("Mongolian", "mon", "mn"), _
								New LanguageItem("Mossi", "mos", ""), _
								New LanguageItem("Multiple languages", "mul", ""), _
								New LanguageItem("Munda languages", "mun", ""), _
								New LanguageItem("Nahuatl", "nah", ""), _
								New LanguageItem("Nauru", "nau", "na"), _
								New LanguageItem("Navaho, Navajo", "nav", "nv"), _
								New LanguageItem("Navajo; Navaho", "nav", "nv"), _
								New LanguageItem("Ndebele, North", "nde", "nd"), _
								New LanguageItem("Ndebele, South", "nbl", "nr"), _
								New LanguageItem("Ndonga", "ndo", "ng"), _
								New LanguageItem("Neapolitan", "nap", ""), _
								New LanguageItem("Nepali", "nep", "ne"), _
								New LanguageItem("Newari", "new", ""), _
								New LanguageItem("Nias", "nia", ""), _
								New LanguageItem("Niger-Kordofanian (Other)", "nic", ""), _
								New LanguageItem("Nilo-Saharan (Other)", "ssa", ""), _
								New LanguageItem("Niuean", "niu", ""), _
								New LanguageItem("Norse, Old", "non", ""), _
								New LanguageItem("North American Indian (Other)", "nai", ""), _
								New LanguageItem("Northern Sami", "sme", "se"), _
								New LanguageItem("North Ndebele", "nde", "nd"), _
								New LanguageItem("Norwegian", "nor", "no"), _
								New LanguageItem("Norwegian Bokmål; Bokmål, Norwegian", "nob", "nb"), _
								New LanguageItem("Norwegian Nynorsk; Nynorsk, Norwegian", "nno", "nn"), _
								New LanguageItem("Nubian languages", "nub", ""), _
								New LanguageItem("Nyamwezi", "nym", ""), _
								New LanguageItem("Nyanja; Chichewa; Chewa", "nya", "ny"), _
								New LanguageItem("Nyankole", "nyn", ""), _
								New LanguageItem("Nynorsk, Norwegian; Norwegian Nynorsk", "nno", "nn"), _
								New LanguageItem("Nyoro", "nyo", ""), _
								New LanguageItem("Nzima", "nzi", ""), _
								New LanguageItem("Occitan (post 1500), _; Provençal", "oci", "oc"), _
								New LanguageItem("Ojibwa", "oji", "oj"), _
								New LanguageItem("Old Bulgarian; Old Slavonic; Church Slavonic; Church Slavic; Old Church Slavonic", "chu", "cu"), _
								New LanguageItem("Old Church Slavonic; Old Slavonic; Church Slavonic; Old Bulgarian; Church Slavic", "chu", "cu"), _
								New LanguageItem("Old Slavonic; Church Slavonic; Old Bulgarian; Church Slavic; Old Church Slavonic", "chu", "cu"), _
								New LanguageItem("Oriya", "ori", "or"), _
								New LanguageItem("Oromo", "orm", "om"), _
								New LanguageItem("Osage", "osa", ""), _
								New LanguageItem("Ossetian; Ossetic", "oss", "os"), _
								New LanguageItem("Ossetic; Ossetian", "oss", "os"), _
								New LanguageItem("Otomian languages", "oto", ""), _
								New LanguageItem("Pahlavi", "pal", ""), _
								New LanguageItem("Palauan", "pau", ""), _
								New LanguageItem("Pali", "pli", "pi"), _
								New LanguageItem("Pampanga", "pam", ""), _
								New LanguageItem("Pangasinan", "pag", ""), _
								New LanguageItem("Panjabi", "pan", "pa"), _
								New LanguageItem("Papiamento", "pap", ""), _
								New LanguageItem("Papuan (Other)", "paa", ""), _
								New LanguageItem("Persian", "per", "fa"), _
								New LanguageItem("", "fas", "fa"), _
								New LanguageItem("Persian, Old (ca.600-400 B.C.)", "peo", ""), _
								New LanguageItem("Philippine (Other)", "phi", ""), _
								New LanguageItem("Phoenician", "phn", ""), _
								New LanguageItem("Pohnpeian", "pon", ""), _
								New LanguageItem("Polish", "pol", "pl"), _
								New LanguageItem("Portuguese", "por", "pt"), _
								New LanguageItem("Prakrit languages", "pra", ""), _
								New LanguageItem("Provençal; Occitan (post 1500)", "oci", "oc"), _
								New LanguageItem("Provençal, Old (to 1500)", "pro", ""), _
								New LanguageItem("Pushto", "pus", "ps"), _
								New LanguageItem("Quechua", "que", "qu"), _
								New LanguageItem("Raeto-Romance", "roh", "rm"), _
								New LanguageItem("Rajasthani", "raj", ""), _
								New LanguageItem("Rapanui", "rap", ""), _
								New LanguageItem("Rarotongan", "rar", ""), _
								New LanguageItem("Reserved for local use", "qaa-qtz", ""), _
								New LanguageItem("Romance (Other)", "roa", ""), _
								New LanguageItem("Romanian", "rum", "ro"), _
								New LanguageItem("", "ron", "ro"), _
								New LanguageItem("Romany", "rom", ""), _
								New LanguageItem("Rundi", "run", "rn"), _
								New LanguageItem("Russian", "rus", "ru"), _
								New LanguageItem("Salishan languages", "sal", ""), _
								New LanguageItem("Samaritan Aramaic", "sam", ""), _
								New LanguageItem("Sami languages (Other)", "smi", ""), _
								New LanguageItem("Samoan", "smo", "sm"), _
								New LanguageItem("Sandawe", "sad", ""), _
								New LanguageItem("Sango", "sag", "sg"), _
								New LanguageItem("Sanskrit", "san", "sa"), _
								New LanguageItem("Santali", "sat", ""), _
								New LanguageItem("Sardinian", "srd", "sc"), _
								New LanguageItem("Sasak", "sas", ""), _
								New LanguageItem("Saxon, Low; German, Low; Low Saxon; Low German", "nds", ""), _
								New LanguageItem("Scots", "sco", ""), _
								New LanguageItem("Scottish Gaelic; Gaelic", "gla", "gd"), _
								New LanguageItem("Selkup", "sel", ""), _
								New LanguageItem("Semitic (Other)", "sem", ""), _
								New LanguageItem("Serbian", "scc", "sr"), _
								New LanguageItem("", "srp", "sr"), _
								New LanguageItem("Serer", "srr", ""), _
								New LanguageItem("Shan", "shn", ""), _
								New LanguageItem("Shona", "sna", "sn"), _
								New LanguageItem("Sichuan Yi", "iii", "ii"), _
								New LanguageItem("Sidamo", "sid", ""), _
								New LanguageItem("Sign languages", "sgn", ""), _
								New LanguageItem("Siksika", "bla", ""), _
								New LanguageItem("Sindhi", "snd", "sd"), _
								New LanguageItem("Sinhalese", "sin", "si"), _
								New LanguageItem("Sino-Tibetan (Other)", "sit", ""), _
								New LanguageItem("Siouan languages", "sio", ""), _
								New LanguageItem("Skolt Sami", "sms", ""), _
								New LanguageItem("Slave (Athapascan)", "den", ""), _
								New LanguageItem("Slavic (Other)", "sla", ""), _
								New LanguageItem("Slovak", "slo", "sk"), _
								New LanguageItem("", "slk", "sk"), _
								New LanguageItem("Slovenian", "slv", "sl"), _
								New LanguageItem("Sogdian", "sog", ""), _
								New LanguageItem("Somali", "som", "so"), _
								New LanguageItem("Songhai", "son", ""), _
								New LanguageItem("Soninke", "snk", ""), _
								New LanguageItem("Sorbian languages", "wen", ""), _
								New LanguageItem("Sotho, Northern", "nso", ""), _
								New LanguageItem("Sotho, Southern", "sot", "st"), _
								New LanguageItem("South American Indian (Other)", "sai", ""), _
								New LanguageItem("Southern Sami", "sma", ""), _
								New LanguageItem("South Ndebele", "nbl", "nr"), _
								New LanguageItem("Spanish; Castilian", "spa", "es"), _
								New LanguageItem("Sukuma", "suk", ""), _
								New LanguageItem("Sumerian", "sux", ""), _
								New LanguageItem("Sundanese", "sun", "su"), _
								New LanguageItem("Susu", "sus", ""), _
								New LanguageItem("Swahili", "swa", "sw"), _
								New LanguageItem("Swati", "ssw", "ss"), _
								New LanguageItem("Swedish", "swe", "sv"), _
								New LanguageItem("Syriac", "syr", ""), _
								New LanguageItem("Tagalog", "tgl", "tl"), _
								New LanguageItem("Tahitian", "tah", "ty"), _
								New LanguageItem("Tai (Other)", "tai", ""), _
								New LanguageItem("Tajik", "tgk", "tg"), _
								New LanguageItem("Tamashek", "tmh", ""), _
								New LanguageItem("Tamil", "tam", "ta"), _
								New LanguageItem("Tatar", "tat", "tt"), _
								New LanguageItem("Telugu", "tel", "te"), _
								New LanguageItem("Tereno", "ter", ""), _
								New LanguageItem("Tetum", "tet", ""), _
								New LanguageItem("Thai", "tha", "th"), _
								New LanguageItem("Tibetan", "tib", "bo"), _
								New LanguageItem("", "bod", "bo"), _
								New LanguageItem("Tigre", "tig", ""), _
								New LanguageItem("Tigrinya", "tir", "ti"), _
								New LanguageItem("Timne", "tem", ""), _
								New LanguageItem("Tiv", "tiv", ""), _
								New LanguageItem("Tlingit", "tli", ""), _
								New LanguageItem("Tok Pisin", "tpi", ""), _
								New LanguageItem("Tokelau", "tkl", ""), _
								New LanguageItem("Tonga (Nyasa)", "tog", ""), _
								New LanguageItem("Tonga (Tonga Islands)", "ton", "to"), _
								New LanguageItem("Tsimshian", "tsi", ""), _
								New LanguageItem("Tsonga", "tso", "ts"), _
								New LanguageItem("Tswana", "tsn", "tn"), _
								New LanguageItem("Tumbuka", "tum", ""), _
								New LanguageItem("Tupi languages", "tup", ""), _
								New LanguageItem("Turkish", "tur", "tr"), _
								New LanguageItem("Turkish, Ottoman (1500-1928)", "ota", ""), _
								New LanguageItem("Turkmen", "tuk", "tk"), _
								New LanguageItem("Tuvalu", "tvl", ""), _
								New LanguageItem("Tuvinian", "tyv", ""), _
								New LanguageItem("Twi", "twi", "tw"), _
								New LanguageItem("Ugaritic", "uga", ""), _
								New LanguageItem("Uighur", "uig", "ug"), _
								New LanguageItem("Ukrainian", "ukr", "uk"), _
								New LanguageItem("Umbundu", "umb", ""), _
								New LanguageItem("Undetermined", "und", ""), _
								New LanguageItem("Urdu", "urd", "ur"), _
								New LanguageItem("Uzbek", "uzb", "uz"), _
								New LanguageItem("Vai", "vai", ""), _
								New LanguageItem("Venda", "ven", "ve"), _
								New LanguageItem("Vietnamese", "vie", "vi"), _
								New LanguageItem("Volapük", "vol", "vo"), _
								New LanguageItem("Votic", "vot", ""), _
								New LanguageItem("Wakashan languages", "wak", ""), _
								New LanguageItem("Walamo", "wal", ""), _
								New LanguageItem("Walloon", "wln", "wa"), _
								New LanguageItem("Waray", "war", ""), _
								New LanguageItem("Washo", "was", ""), _
								New LanguageItem("Welsh", "wel", "cy"), _
								New LanguageItem("", "cym", "cy"), _
								New LanguageItem("Wolof", "wol", "wo"), _
								New LanguageItem("Xhosa", "xho", "xh"), _
								New LanguageItem("Yakut", "sah", ""), _
								New LanguageItem("Yao", "yao", ""), _
								New LanguageItem("Yapese", "yap", ""), _
								New LanguageItem("Yiddish", "yid", "yi"), _
								New LanguageItem("Yoruba", "yor", "yo"), _
								New LanguageItem("Yupik languages", "ypk", ""), _
								New LanguageItem("Zande", "znd", ""), _
								New LanguageItem("Zapotec", "zap", ""), _
								New LanguageItem("Zenaga", "zen", ""), _
								New LanguageItem("Zhuang; Chuang", "zha", "za"), _
								New LanguageItem("Zulu", "zul", "zu"), _
								New LanguageItem("Zuni", "zun", "")}

	''' <summary>
	''' Finds the largest whole target size, trying 3000 down to 0, at which Calc.GetPercent() is at
	''' or below percentage. Each try writes the size into p.Size and the video bitrate into
	''' p.Bitrate, because the Calc methods read their inputs from p. That bitrate is
	''' Calc.GetBitrate less Calc.GetAudioBitrate. The first hit ends the loop, so the result is the
	''' largest size that qualifies.
	''' </summary>
	Public Function GetAutoSize(ByVal percentage As Integer) As Integer
		Dim tempSize, tempBitrate, result As Integer
		tempSize = p.Size
		' Both values are saved first and put back after the loop, so p ends up as it was whatever
		' size is returned.
		tempBitrate = p.Bitrate
		For i As Integer = 3000 To 0 Step -1
			p.Size = i
			' CInt rounds the difference to the nearest whole number, sending halves to the even
			' neighbour.
			p.Bitrate = CInt(Calc.GetBitrate - Calc.GetAudioBitrate)
			If Calc.GetPercent() <= percentage Then
				result = i
				Exit For
			End If
		Next
		p.Size = tempSize
		p.Bitrate = tempBitrate
		' A result of 0 means no size qualified, or only 0 did. Either way the size p held before
		' the call is returned instead.
		If result = 0 Then
			result = tempSize
		End If
		Return result
	End Function

	''' <summary>
	''' Reports whether a class ID is registered by looking for the key CLSID\{GUID} under
	''' HKEY_CLASSES_ROOT. The guid is passed without braces and is upper-cased before the lookup.
	''' </summary>
	Public Function VerifyCOMServer(ByVal guid As String) As Boolean
		Try
			' OpenSubKey returns Nothing when the key is absent, which falls through to False.
			' When the key is found, the Using block closes it on the way out.
			Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\{" & guid.ToUpper & "}")
				If Not key Is Nothing Then Return True
			End Using
		Catch ex As Exception

		End Try

		' Also reached when the lookup throws, for example when the registry cannot be read,
		' because the Catch discards the exception.
		Return False
	End Function

	''' <summary>
	''' Builds the preview dialog's menu as a tree of DVXMenuItem under an item titled Root, with
	''' every item bound to PreviewForm through menuType. Each leaf pairs a shortcut in KeyData with
	''' a method name in MethodName and its arguments in Parameters. Nothing is run while the tree
	''' is built. Titles are %translate:key% tokens of the form that SolveTranslateMacro resolves
	''' through Res.
	''' </summary>
	Public Function GetPreviewMenu() As GenericMenuItem
		Dim menuType As Type = GetType(PreviewForm)

		Dim root As New DVXMenuItem(menuType, "%translate:Root%")

		Dim navigation As New DVXMenuItem(menuType, "%translate:Navigation%")
		root.SubItems.Add(navigation)

		Dim start As New DVXMenuItem(menuType, "%translate:Start (noun)%")
		' The navigation items share the arrow keys and differ only by modifier. Ctrl with Left or
		' Right jumps to the ends, and Ctrl with Up or Down steps through ranges. Shift with Up or
		' Down steps chapters, and bare arrows step frames. A new shortcut must not reuse one of
		' these combinations.
		start.KeyData = Keys.Control Or Keys.Left
		start.MethodName = "SetAbsolutePos"
		' The 0 is the frame that SetAbsolutePos receives, so this item jumps to the first frame.
		start.Parameters.Add(0)
		navigation.SubItems.Add(start)

		Dim jumpToEnd As New DVXMenuItem(menuType, "%translate:End%")
		jumpToEnd.KeyData = Keys.Control Or Keys.Right
		jumpToEnd.MethodName = "JumpToTheEnd"
		navigation.SubItems.Add(jumpToEnd)

		navigation.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim previousRange As New DVXMenuItem(menuType, "%translate:Previous Range%")
		previousRange.KeyData = Keys.Control Or Keys.Up
		previousRange.MethodName = "JumpToThePreviousRangePos"
		navigation.SubItems.Add(previousRange)

		Dim nextRange As New DVXMenuItem(menuType, "%translate:Next Range%")
		nextRange.KeyData = Keys.Control Or Keys.Down
		nextRange.MethodName = "JumpToTheNextRangePos"
		navigation.SubItems.Add(nextRange)

		navigation.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim previousChapter As New DVXMenuItem(menuType, "%translate:Previous Chapter%")
		previousChapter.KeyData = Keys.Shift Or Keys.Up
		previousChapter.MethodName = "StepChapters"
		' Both chapter items call StepChapters and differ only in the ChapterStepDirection value
		' they pass.
		previousChapter.Parameters.Add(ChapterStepDirection.Backward)
		navigation.SubItems.Add(previousChapter)

		Dim nextChapter As New DVXMenuItem(menuType, "%translate:Next Chapter%")
		nextChapter.KeyData = Keys.Shift Or Keys.Down
		nextChapter.MethodName = "StepChapters"
		nextChapter.Parameters.Add(ChapterStepDirection.Forward)
		navigation.SubItems.Add(nextChapter)

		navigation.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim backward1 As New DVXMenuItem(menuType, "%translate:Backward 1 Frame%")
		backward1.KeyData = Keys.Left
		backward1.MethodName = "SetRelativePos"
		' SetRelativePos takes a signed frame offset, negative for back and positive for forward.
		' The eight step items pass -1, -10, -100 and -1000, then 1000, 100, 10 and 1. Their keys
		' are Left, Up, PageUp, numpad minus, numpad plus, PageDown, Down and Right, in that
		' order.
		backward1.Parameters.Add(-1)
		navigation.SubItems.Add(backward1)

		Dim backward10 As New DVXMenuItem(menuType, "%translate:Backward 10 Frames%")
		backward10.KeyData = Keys.Up
		backward10.MethodName = "SetRelativePos"
		backward10.Parameters.Add(-10)
		navigation.SubItems.Add(backward10)

		Dim backward100 As New DVXMenuItem(menuType, "%translate:Backward 100 Frames%")
		backward100.KeyData = Keys.PageUp
		backward100.MethodName = "SetRelativePos"
		backward100.Parameters.Add(-100)
		navigation.SubItems.Add(backward100)

		Dim backward1000 As New DVXMenuItem(menuType, "%translate:Backward 1000 Frames%")
		backward1000.KeyData = Keys.Subtract
		backward1000.MethodName = "SetRelativePos"
		backward1000.Parameters.Add(-1000)
		navigation.SubItems.Add(backward1000)

		navigation.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim forward1000 As New DVXMenuItem(menuType, "%translate:Forward 1000 Frames%")
		forward1000.KeyData = Keys.Add
		forward1000.MethodName = "SetRelativePos"
		forward1000.Parameters.Add(1000)
		navigation.SubItems.Add(forward1000)

		Dim forward100 As New DVXMenuItem(menuType, "%translate:Forward 100 Frames%")
		forward100.KeyData = Keys.PageDown
		forward100.MethodName = "SetRelativePos"
		forward100.Parameters.Add(100)
		navigation.SubItems.Add(forward100)

		Dim forward10 As New DVXMenuItem(menuType, "%translate:Forward 10 Frames%")
		forward10.KeyData = Keys.Down
		forward10.MethodName = "SetRelativePos"
		forward10.Parameters.Add(10)
		navigation.SubItems.Add(forward10)

		Dim forward1 As New DVXMenuItem(menuType, "%translate:Forward 1 Frame%")
		forward1.KeyData = Keys.Right
		forward1.MethodName = "SetRelativePos"
		forward1.Parameters.Add(1)
		navigation.SubItems.Add(forward1)

		Dim range As New DVXMenuItem(menuType, "%translate:Range%")
		root.SubItems.Add(range)

		Dim rangeStart As New DVXMenuItem(menuType, "%translate:Start (noun)%")
		' Home and End mark the range start and end, and Delete removes the range. These keys
		' carry no modifier, unlike the Ctrl+Up and Ctrl+Down range jumps in the navigation group.
		rangeStart.KeyData = Keys.Home
		rangeStart.MethodName = "SetRangeStart"
		range.SubItems.Add(rangeStart)

		Dim rangeEnd As New DVXMenuItem(menuType, "%translate:End%")
		rangeEnd.KeyData = Keys.End
		rangeEnd.MethodName = "SetRangeEnd"
		range.SubItems.Add(rangeEnd)

		Dim deleteRange As New DVXMenuItem(menuType, "%translate:Delete%")
		deleteRange.KeyData = Keys.Delete
		deleteRange.MethodName = "DeleteRange"
		range.SubItems.Add(deleteRange)

		Dim dialog As New DVXMenuItem(menuType, "%translate:Dialog%")
		root.SubItems.Add(dialog)

		Dim fullscreen As New DVXMenuItem(menuType, "%translate:Fullscreen%")
		' Enter toggles fullscreen through SwitchWindowState, so Enter is taken in this dialog and
		' cannot serve as a shortcut elsewhere in it.
		fullscreen.KeyData = Keys.Enter
		fullscreen.MethodName = "SwitchWindowState"
		dialog.SubItems.Add(fullscreen)

		dialog.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim showHideButtons As New DVXMenuItem(menuType, "%translate:Show/Hide Buttons%")
		showHideButtons.KeyData = Keys.B
		showHideButtons.MethodName = "ShowHideButtons"
		dialog.SubItems.Add(showHideButtons)

		Dim showHideTrackbar As New DVXMenuItem(menuType, "%translate:Show/Hide Trackbar%")
		showHideTrackbar.KeyData = Keys.T
		showHideTrackbar.MethodName = "ShowHideTrackbar"
		dialog.SubItems.Add(showHideTrackbar)

		dialog.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim zoomIn As New DVXMenuItem(menuType, "%translate:Zoom In%")
		zoomIn.KeyData = Keys.OemMinus
		zoomIn.MethodName = "Zoom"
		' Both zoom items call Zoom with a Single step of 0.25 and differ only in its sign:
		' OemMinus passes -0.25 and Oemplus passes 0.25. The F suffix makes each literal a Single
		' rather than a Double.
		zoomIn.Parameters.Add(-0.25F)
		dialog.SubItems.Add(zoomIn)

		Dim zoomOut As New DVXMenuItem(menuType, "%translate:Zoom Out%")
		zoomOut.KeyData = Keys.Oemplus
		zoomOut.MethodName = "Zoom"
		zoomOut.Parameters.Add(0.25F)
		dialog.SubItems.Add(zoomOut)

		Dim info As New DVXMenuItem(menuType, "%translate:Info%")
		info.KeyData = Keys.I
		info.MethodName = "ShowHideInfos"
		root.SubItems.Add(info)

		Dim reload As New DVXMenuItem(menuType, "%translate:Reload%")
		reload.KeyData = Keys.F9
		reload.MethodName = "Reload"
		root.SubItems.Add(reload)

		Dim credits As New DVXMenuItem(menuType, "%translate:Credits%")
		credits.KeyData = Keys.C
		credits.MethodName = "Credits"
		root.SubItems.Add(credits)

		Dim editMenu As New DVXMenuItem(menuType, "%translate:Edit Menu%...")
		editMenu.KeyData = Keys.M
		editMenu.MethodName = "OpenMenuEditor"
		root.SubItems.Add(editMenu)

		Dim helpItem As New DVXMenuItem(menuType, "%translate:Help%...")
		helpItem.KeyData = Keys.F1
		helpItem.MethodName = "ShowHelp"
		' The help page is passed as an argument rather than being fixed in ShowHelp, so this
		' dialog opens its own page.
		helpItem.Parameters.Add("DVXPreviewDialog.htm")
		root.SubItems.Add(helpItem)

		root.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim closeItem As New DVXMenuItem(menuType, "%translate:Close%")
		closeItem.KeyData = Keys.Escape
		closeItem.MethodName = "CloseDialog"
		root.SubItems.Add(closeItem)

		Return root
	End Function

	''' <summary>
	''' Builds the AviSynth editor's menu bar the same way, with every item bound to AviSynthEditor.
	''' Cut, Copy, Movie Script, Credits Script and Stay On Top also get an ID, which stays the same
	''' whatever the translated title becomes.
	''' </summary>
	Public Function GetAviSynthEditorMainMenu() As GenericMenuItem
		Dim menuType As Type = GetType(AviSynthEditor)

		Dim root As New DVXMenuItem(menuType, "%translate:Root%")

		Dim file As New DVXMenuItem(menuType, "%translate:File%")
		root.SubItems.Add(file)

		Dim exitItem As New DVXMenuItem(menuType, "%translate:Exit%")
		' Exit here has no shortcut, unlike Exit in the main dialog menu, which uses Escape.
		exitItem.MethodName = "CloseEditor"
		file.SubItems.Add(exitItem)

		Dim pasteFilepaths As New DVXMenuItem(menuType, "%translate:Paste Filepath(s)%...")
		pasteFilepaths.KeyData = Keys.Control Or Keys.F
		pasteFilepaths.MethodName = "PasteFilepaths"
		file.SubItems.Add(pasteFilepaths)

		Dim edit As New DVXMenuItem(menuType, "%translate:Edit%")
		root.SubItems.Add(edit)

		Dim cut As New DVXMenuItem(menuType, "%translate:Cut%")
		cut.KeyData = Keys.Control Or Keys.X
		cut.MethodName = "CutSelection"
		cut.ID = "Cut"
		edit.SubItems.Add(cut)

		Dim copy As New DVXMenuItem(menuType, "%translate:Copy%")
		copy.KeyData = Keys.Control Or Keys.C
		copy.MethodName = "CopySelection"
		copy.ID = "Copy"
		edit.SubItems.Add(copy)

		Dim paste As New DVXMenuItem(menuType, "%translate:Paste%")
		paste.KeyData = Keys.Control Or Keys.V
		paste.MethodName = "PasteSelection"
		edit.SubItems.Add(paste)

		edit.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim undo As New DVXMenuItem(menuType, "%translate:Undo%")
		undo.KeyData = Keys.Control Or Keys.Z
		undo.MethodName = "UndoLastEditorAction"
		edit.SubItems.Add(undo)

		edit.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim comment As New DVXMenuItem(menuType, "%translate:Comment%")
		' OemQuestion is the slash key on common keyboard layouts, so the comment command sits on
		' Ctrl+/.
		comment.KeyData = Keys.Control Or Keys.OemQuestion
		comment.MethodName = "CommentSelection"
		edit.SubItems.Add(comment)

		Dim macrosItem As New DVXMenuItem(menuType, "%translate:Macros%")
		root.SubItems.Add(macrosItem)

		Dim macroDialog As New DVXMenuItem(menuType, "%translate:Macro Dialog%...")
		macroDialog.MethodName = "OpenMacroDialog"
		macrosItem.SubItems.Add(macroDialog)

		Dim previewValues As New DVXMenuItem(menuType, "%translate:Preview Values%...")
		previewValues.MethodName = "PreviewSolvedScript"
		macrosItem.SubItems.Add(previewValues)

		Dim solveSelection As New DVXMenuItem(menuType, "%translate:Solve Selection%")
		solveSelection.MethodName = "SolveSelection"
		macrosItem.SubItems.Add(solveSelection)

		Dim solveAll As New DVXMenuItem(menuType, "%translate:Solve All%")
		solveAll.MethodName = "SolveAll"
		macrosItem.SubItems.Add(solveAll)

		Dim extras As New DVXMenuItem(menuType, "%translate:Extras%")
		root.SubItems.Add(extras)

		Dim movieScript As New DVXMenuItem(menuType, "%translate:Movie Script%")
		movieScript.MethodName = "SwitchToMovieScript"
		movieScript.ID = "Movie Script"
		extras.SubItems.Add(movieScript)

		Dim creditsScript As New DVXMenuItem(menuType, "%translate:Credits Script%")
		creditsScript.MethodName = "SwitchToCreditsScript"
		creditsScript.ID = "Credits Script"
		extras.SubItems.Add(creditsScript)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim preview As New DVXMenuItem(menuType, "%translate:Preview%...")
		preview.KeyData = Keys.F5
		preview.MethodName = "OpenPreview"
		extras.SubItems.Add(preview)

		Dim externalPreview As New DVXMenuItem(menuType, "%translate:External Preview%")
		externalPreview.KeyData = Keys.F6
		externalPreview.MethodName = "OpenExternalPreview"
		extras.SubItems.Add(externalPreview)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim filterDescriptionEditor As New DVXMenuItem(menuType, "%translate:Filter Description Editor%...")
		filterDescriptionEditor.MethodName = "OpenFilterDescriptionEditor"
		extras.SubItems.Add(filterDescriptionEditor)

		Dim filterList As New DVXMenuItem(menuType, "%translate:Filter List%")
		filterList.KeyData = Keys.Control Or Keys.Space
		filterList.MethodName = "ShowFilterList"
		extras.SubItems.Add(filterList)

		Dim convertToTrim As New DVXMenuItem(menuType, "%translate:Convert Cut Points to Trim%")
		convertToTrim.MethodName = "ConvertToTrim"
		extras.SubItems.Add(convertToTrim)

		Dim stayOnTop As New DVXMenuItem(menuType, "%translate:Stay On Top%")
		stayOnTop.MethodName = "StayOnTop"
		' Ctrl+T and Ctrl+M also appear in the main dialog menu, there for Translation Editor and
		' Edit Menu. Each menu is bound to its own form type, so the same keys lead to different
		' methods in each window.
		stayOnTop.KeyData = Keys.Control Or Keys.T
		stayOnTop.ID = "Stay On Top"
		extras.SubItems.Add(stayOnTop)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim editMenu As New DVXMenuItem(menuType, "%translate:Edit Menu%...")
		editMenu.MethodName = "OpenMainMenuEditor"
		editMenu.KeyData = Keys.Control Or Keys.M
		extras.SubItems.Add(editMenu)

		Dim helpItem As New DVXMenuItem(menuType, "%translate:Help%")
		root.SubItems.Add(helpItem)

		Dim content As New DVXMenuItem(menuType, "%translate:Content%...")
		' Unlike the main dialog's Content item, OpenHelp gets no page argument here.
		content.KeyData = Keys.F1
		content.MethodName = "OpenHelp"
		helpItem.SubItems.Add(content)

		Return root
	End Function

	''' <summary>
	''' Builds the main window's menu bar with File, Action, Support, Extras and Help, all bound to
	''' MainForm. Action shortcuts use Alt with a letter, Extras shortcuts use Ctrl with a letter,
	''' and F1 to F4 sit in Help. New shortcuts should keep clear of these groups and of Ctrl+O,
	''' Ctrl+S and Escape in File.
	''' </summary>
	Public Function GetMainDialogMainMenu() As GenericMenuItem
		Dim menuType As Type = GetType(MainForm)

		Dim root As New DVXMenuItem(menuType, "%translate:Root%")

		'File menu
		Dim file As New DVXMenuItem(menuType, "%translate:File%")
		root.SubItems.Add(file)

		Dim openProject As New DVXMenuItem(menuType, "%translate:Open Project%...")
		openProject.KeyData = Keys.Control Or Keys.O
		openProject.MethodName = "OpenDVXProjectFile"
		file.SubItems.Add(openProject)

		Dim saveProject As New DVXMenuItem(menuType, "%translate:Save Project%...")
		saveProject.KeyData = Keys.Control Or Keys.S
		saveProject.MethodName = "SaveDVXProjectFile"
		file.SubItems.Add(saveProject)

		file.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim loadStandardProject As New DVXMenuItem(menuType, "%translate:Load Standard Project%")
		loadStandardProject.MethodName = "LoadStandardDVXProjectFile"
		file.SubItems.Add(loadStandardProject)

		Dim saveStandardProject As New DVXMenuItem(menuType, "%translate:Save Standard Project%")
		saveStandardProject.MethodName = "SaveStandardDVXProjectFile"
		file.SubItems.Add(saveStandardProject)

		Dim resetStandardProject As New DVXMenuItem(menuType, "%translate:Reset Standard Project%")
		resetStandardProject.MethodName = "ResetStandardProject"
		file.SubItems.Add(resetStandardProject)

		file.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim exitItem As New DVXMenuItem(menuType, "%translate:Exit%")
		' Escape on the main window runs ExitDVX.
		exitItem.KeyData = Keys.Escape
		exitItem.MethodName = "ExitDVX"
		file.SubItems.Add(exitItem)

		'Action menu
		Dim action As New DVXMenuItem(menuType, "%translate:Action%")
		root.SubItems.Add(action)

		Dim decrypt As New DVXMenuItem(menuType, "%translate:Decrypt%...")
		decrypt.KeyData = Keys.Alt Or Keys.D
		decrypt.MethodName = "StartDecrypting"
		action.SubItems.Add(decrypt)

		Dim crop As New DVXMenuItem(menuType, "%translate:Crop%...")
		crop.KeyData = Keys.Alt Or Keys.C
		crop.MethodName = "OpenCropDialog"
		action.SubItems.Add(crop)

		Dim aviSynthEditorItem As New DVXMenuItem(menuType, "%translate:AviSynth Editor%...")
		aviSynthEditorItem.KeyData = Keys.Alt Or Keys.A
		aviSynthEditorItem.MethodName = "OpenAviSynthEditor"
		action.SubItems.Add(aviSynthEditorItem)

		Dim preview As New DVXMenuItem(menuType, "%translate:Preview%...")
		preview.KeyData = Keys.Alt Or Keys.P
		preview.MethodName = "OpenPreview"
		action.SubItems.Add(preview)

		Dim externalPreview As New DVXMenuItem(menuType, "%translate:External Preview%...")
		externalPreview.KeyData = Keys.Alt Or Keys.E
		externalPreview.MethodName = "OpenExternalPreview"
		action.SubItems.Add(externalPreview)

		Dim targetFileDirectory As DVXMenuItem
		Dim testEncode As New DVXMenuItem(menuType, "%translate:Test Encode%")
		testEncode.KeyData = Keys.Alt Or Keys.T
		testEncode.MethodName = "TestEncode"
		action.SubItems.Add(testEncode)

		Dim compressibilityCheck As New DVXMenuItem(menuType, "%translate:Compressibility Check%")
		compressibilityCheck.KeyData = Keys.Alt Or Keys.O
		compressibilityCheck.MethodName = "StartCompTest"
		action.SubItems.Add(compressibilityCheck)

		Dim encoder As New DVXMenuItem(menuType, "%translate:Encoder%...")
		encoder.KeyData = Keys.Alt Or Keys.N
		encoder.MethodName = "OpenEncoderDialog"
		action.SubItems.Add(encoder)

		Dim jobs As New DVXMenuItem(menuType, "%translate:Jobs%...")
		jobs.KeyData = Keys.Alt Or Keys.J
		jobs.MethodName = "OpenJobsDialog"
		action.SubItems.Add(jobs)

		Dim projectOptions As New DVXMenuItem(menuType, "%translate:Project Options%...")
		projectOptions.KeyData = Keys.Alt Or Keys.R
		projectOptions.MethodName = "OpenOptionsDialog"
		action.SubItems.Add(projectOptions)

		'Support menu
		Dim support As New DVXMenuItem(menuType, "%translate:Support%")
		root.SubItems.Add(support)

		Dim forum As New DVXMenuItem(menuType, "%translate:Forum%")
		forum.MethodName = "OpenSupportForm"
		' All three Support items call OpenSupportForm and differ only in the message they pass,
		' which is itself a %translate:...% token.
		forum.Parameters.Add("%translate:Visit the DVX support forum%")
		support.SubItems.Add(forum)

		Dim donate As New DVXMenuItem(menuType, "%translate:Donate%")
		donate.MethodName = "OpenSupportForm"
		donate.Parameters.Add("%translate:Support DVX by donating money%")
		support.SubItems.Add(donate)

		Dim translate As New DVXMenuItem(menuType, "%translate:Translate%")
		translate.MethodName = "OpenSupportForm"
		translate.Parameters.Add("%translate:Support DVX by translating the application%")
		support.SubItems.Add(translate)

		'Extras menu
		Dim extras As New DVXMenuItem(menuType, "%translate:Extras%")
		root.SubItems.Add(extras)

		Dim settings As New DVXMenuItem(menuType, "%translate:Settings%...")
		settings.KeyData = Keys.Control Or Keys.E
		settings.MethodName = "OpenSettingsDialog"
		extras.SubItems.Add(settings)

		Dim pathsItem As New DVXMenuItem(menuType, "%translate:Paths%...")
		pathsItem.KeyData = Keys.Control Or Keys.A
		pathsItem.MethodName = "OpenPathsDialog"
		extras.SubItems.Add(pathsItem)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim translationEditor As New DVXMenuItem(menuType, "%translate:Translation Editor%...")
		translationEditor.KeyData = Keys.Control Or Keys.T
		translationEditor.MethodName = "OpenTranslationEditor"
		extras.SubItems.Add(translationEditor)

		Dim pluginEditor As New DVXMenuItem(menuType, "%translate:Plugin Editor%...")
		pluginEditor.KeyData = Keys.Control Or Keys.P
		pluginEditor.MethodName = "OpenPluginEditor"
		extras.SubItems.Add(pluginEditor)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim editMenu As New DVXMenuItem(menuType, "%translate:Edit Menu%...")
		editMenu.KeyData = Keys.Control Or Keys.M
		editMenu.MethodName = "OpenMainMenuEditor"
		extras.SubItems.Add(editMenu)

		extras.SubItems.Add(New DVXMenuItem(menuType, "-"))

		Dim directories As New DVXMenuItem(menuType, "%translate:Directories%")
		extras.SubItems.Add(directories)

		Dim sourceFileDirectory As New DVXMenuItem(menuType, "%translate:Source File Directory%")
		sourceFileDirectory.MethodName = "Execute"
		' The parameter stays as the literal %source_dir% token, so the directory is not fixed
		' when the menu is built. The same holds for %target_dir% in the next item.
		sourceFileDirectory.Parameters.Add("%source_dir%")
		directories.SubItems.Add(sourceFileDirectory)

		targetFileDirectory = New DVXMenuItem(menuType, "%translate:Target File Directory%")
		targetFileDirectory.MethodName = "Execute"
		targetFileDirectory.Parameters.Add("%target_dir%")
		directories.SubItems.Add(targetFileDirectory)

		'Help menu
		Dim helpItem As New DVXMenuItem(menuType, "%translate:Help%")
		root.SubItems.Add(helpItem)

		Dim content As New DVXMenuItem(menuType, "%translate:Content%...")
		content.KeyData = Keys.F1
		content.MethodName = "OpenHelp"
		' Help Content passes HelpIntro.htm as its start page, while the preview dialog passes its
		' own page to ShowHelp.
		content.Parameters.Add("HelpIntro.htm")
		helpItem.SubItems.Add(content)

		Dim homepage As New DVXMenuItem(menuType, "%translate:Homepage%")
		homepage.MethodName = "Execute"
		homepage.KeyData = Keys.F2
		' Homepage calls the same Execute method as the directory items, here with a fixed address
		' as its argument.
		homepage.Parameters.Add("http://www.videotools.example/dvx")
		helpItem.SubItems.Add(homepage)

		Dim changelog As New DVXMenuItem(menuType, "%translate:Changelog%...")
		changelog.KeyData = Keys.F3
		changelog.MethodName = "OpenInfoDialog"
		' OpenInfoDialog gets two arguments: a name ending in .txt first and a translated title
		' second. Info below follows the same pattern.
		changelog.Parameters.Add("DVX.Changelog.txt")
		changelog.Parameters.Add("%translate:Changelog%")
		helpItem.SubItems.Add(changelog)

		Dim info As New DVXMenuItem(menuType, "%translate:Info%...")
		info.KeyData = Keys.F4
		info.MethodName = "OpenInfoDialog"
		info.Parameters.Add("DVX.Info.txt")
		info.Parameters.Add("%translate:Info%")
		helpItem.SubItems.Add(info)

		Return root
	End Function

	''' <summary>
	''' Writes the AviSynth scripts for the current project into the source file's directory. The
	''' main script goes to &lt;p.Name&gt;.avs from p.AVS, and a credits script goes to
	''' &lt;p.Name&gt;_Credits.avs from p.AVSCredits when p.CreditsStart is above 0. The source
	''' script is written last through WriteSourceScript. Every script passes through g.SolveMacros
	''' before it is written, so the files hold concrete values.
	''' </summary>
	Public Sub WriteAVSScripts(ByVal noTrim As Boolean,
						ByVal sourceAdditional As String)

		Dim avs As String = StringHelp.FixBreak(p.AVS)

		If noTrim Then
			' Comments out the credits trim by prefixing #, the AviSynth comment sign. This must
			' happen before SolveMacros, because afterwards %credits_start% is a number and the
			' literal pattern no longer matches. It matches only the exact spelling
			' Trim(0,%credits_start%), with no spaces.
			avs = avs.Replace("Trim(0,%credits_start%)", "#Trim(0,%credits_start%)")
		End If

		avs = g.SolveMacros(avs)
		StringHelp.ToFile(Filepath.GetDir(p.Source) & p.Name & ".avs", avs)

		' When no credits start is set (0 or less), no credits script is written, and an existing
		' _Credits.avs file is left as it was.
		If p.CreditsStart > 0 Then
			avs = StringHelp.FixBreak(p.AVSCredits)
			avs = g.SolveMacros(avs)
			StringHelp.ToFile(Filepath.GetDir(p.Source) & p.Name & "_Credits.avs", avs)
		End If

		' The source script gets sourceAdditional appended. AutoCrop passes p.AviSynthAutoCrop
		' through this parameter.
		WriteSourceScript(sourceAdditional)

	End Sub

	''' <summary>
	''' Loads the default script from the DVX.LargeStrings resources in this assembly under the key
	''' "AviSynth script". ResourceManager.GetString returns Nothing if that key is absent.
	''' </summary>
	Public Function GetDefaultAviSynthScript() As String
		Dim resourceManager As New System.Resources.ResourceManager("DVX.LargeStrings", System.Reflection.Assembly.GetExecutingAssembly())
		Return resourceManager.GetString("AviSynth script")
	End Function

	''' <summary>
	''' Builds a multi-line report, each line ending in CR LF. It gives the product version, the OS
	''' version and the runtime version, then the DirectX version read from
	''' HKLM\Software\Microsoft\DirectX. After those comes one line for each package from
	''' Paths.GetPackages whose version is not empty.
	''' </summary>
	Public Function GetInfos() As String
		Dim direct3DVersion As String = RegistryHelp.LocalMachine.GetString("Software\Microsoft\DirectX", "Version")
		Dim ret As String = "DVX " & Application.ProductVersion & vbCrLf

		ret &= Environment.OSVersion.ToString & vbCrLf
		ret &= ".NET Framework " & Environment.Version.ToString & vbCrLf
		ret &= "DirectX " & direct3DVersion & vbCrLf

		Dim curPackageVersion As String = ""

		For Each tmp As Package In Paths.GetPackages()
			' A package whose GetVersion returns an empty string is left out, so the number of
			' lines varies with what GetVersion reports.
			curPackageVersion = tmp.GetVersion

			If curPackageVersion <> "" Then
				ret &= tmp.Name & " " & curPackageVersion & vbCrLf
			End If
		Next

		Return ret
	End Function

	''' <summary>
	''' Builds the quick-choice menu for the script from four categories: Source, Field Operation,
	''' Resize and Noise. Each category is a list of items, and each item pairs a translated title
	''' with the script text to insert. CategoryRegionName holds the plain, untranslated region
	''' name, while CategoryName is a translate token.
	''' </summary>
	Public Function GetAviSynthMenu() As AviSynthMenu
		Dim ret As New AviSynthMenu
		Dim resourceManager As New System.Resources.ResourceManager("DVX.LargeStrings", System.Reflection.Assembly.GetExecutingAssembly())
		Dim autoSourceScript As String = resourceManager.GetString("AviSynth auto source script")
		' A Dim with As New over several names creates a separate Category object for each of the
		' four.
		Dim sourceCat, fieldOpeCat, resizeCat, noiseCat As New AviSynthMenu.Category

		sourceCat.CategoryName = "%translate:Source%"
		sourceCat.CategoryRegionName = "Source"
		sourceCat.Items = {New AviSynthMenu.Category.Item("%translate:Automatic Pal%", autoSourceScript), _
							New AviSynthMenu.Category.Item("%translate:Automatic NTSC%", autoSourceScript.Replace("25", "29.97")), _
							New AviSynthMenu.Category.Item("%translate:Nothing%", ""), _
							New AviSynthMenu.Category.Item("%translate:Nothing%", "")}

		fieldOpeCat.CategoryName = "%translate:Field Operation%"
		fieldOpeCat.CategoryRegionName = "FieldOperation"
		fieldOpeCat.Items = {New AviSynthMenu.Category.Item("%translate:Disabled%", ""), _
							New AviSynthMenu.Category.Item("%translate:Fast Deinterlace%", "SeparateFields().SelectEven()"), _
							New AviSynthMenu.Category.Item("%translate:Slow Deinterlace%", "FieldDeinterlace()"), _
							New AviSynthMenu.Category.Item("%translate:Inverse Telecine%", "Telecide(0)" & _
							NewLine & "Decimate(cycle=5)")}

		resizeCat.CategoryName = "%translate:Resize%"
		resizeCat.CategoryRegionName = "Resize"
		resizeCat.Items = {New AviSynthMenu.Category.Item("%translate:Disabled%", ""), _
							New AviSynthMenu.Category.Item("%translate:Sharp%", "LanczosResize(%target_width%,%target_height%)"), _
							New AviSynthMenu.Category.Item("%translate:Neutral%", "BicubicResize(%target_width%,%target_height%,0,0.5)"), _
							New AviSynthMenu.Category.Item("%translate:Soft%", "BilinearResize(%target_width%,%target_height%)")}

		noiseCat.CategoryName = "%translate:Noise%"
		noiseCat.CategoryRegionName = "Noise"
		' The three strengths differ only in the FluxSmoothT argument: 2, 4 and 8.
		noiseCat.Items = {New AviSynthMenu.Category.Item("%translate:Disabled%", ""), _
							New AviSynthMenu.Category.Item("%translate:Low%", "FluxSmoothT(2)"), _
							New AviSynthMenu.Category.Item("%translate:Medium%", "FluxSmoothT(4)"), _
							New AviSynthMenu.Category.Item("%translate:High%", "FluxSmoothT(8)")}

		ret.Categories = {sourceCat, fieldOpeCat, resizeCat, noiseCat}

		Return ret
	End Function

	''' <summary>
	''' Writes Filepath.GetDirAndName(p.Source) with _Source.avs appended. The file holds the source
	''' region of p.AVS followed by sourceAdditional.
	''' </summary>
	Private Sub WriteSourceScript(ByVal sourceAdditional As String)
		' The lazy Singleline pattern takes everything from the start of the script up to and
		' including the first #End Source, so any lines above the #Source marker are kept too. A
		' script without that marker pair yields an empty string.
		Dim tmp As String = Regex.Match(p.AVS, ".*?#Source.+?#End Source", RegexOptions.Singleline).Value
		Dim reg As Regex

		If tmp = "" Then
			MessageBoxHelp.Show("The source region in the AviSynth script is either empty or missing.",
								"DVX Error", MessageBoxIcon.Error)
		End If

		' Removes a leading name= from each line, as in clip=MPEG2Source(x), which becomes
		' MPEG2Source(x). Multiline makes ^ match at every line start, so each such assignment
		' loses its name.
		reg = New Regex("^\w+=", RegexOptions.RightToLeft Or RegexOptions.Multiline)
		If reg.IsMatch(tmp) Then tmp = reg.Replace(tmp, "")
		' sourceAdditional is appended after a CR LF. Macros are then solved and line breaks
		' adjusted on the joined text, so tokens in sourceAdditional are expanded too.
		tmp &= vbCrLf & sourceAdditional
		tmp = g.SolveMacros(tmp)
		tmp = StringHelp.FixBreak(tmp)
		StringHelp.ToFile(Filepath.GetDirAndName(p.Source) & "_Source.avs", tmp)
	End Sub

	''' <summary>
	''' Shows a folder picker with text as its description and returns SelectedPath with a separator
	''' appended by DirPath.AppendSeparator.
	''' </summary>
	Public Function Browse(ByVal text As String) As String
		Dim fBD As New FolderBrowserDialog
		fBD.Description = text
		fBD.ShowDialog()
		Return DirPath.AppendSeparator(fBD.SelectedPath)
	End Function

	''' <summary>
	''' Calls Browse(text) with the default prompt translated through Res.
	''' </summary>
	Public Function Browse() As String
		Return Browse(Res("Please select a directory."))
	End Function

	''' <summary>
	''' Reads the file at path and returns one entry for each line that holds a drive path or a path
	''' starting with "/".
	''' </summary>
	Public Function GetPathsInD2V(ByVal path As String) As StringList
		Dim ret As New StringList
		Dim sourceLines() As String = StringHelp.SplitLines(StringHelp.FromFile(path))

		For Each line As String In sourceLines
			' Lines holding ":\" are taken as paths, and the regex keeps the drive letter through
			' to the line end: "3 D:\movie\vts_01_1.vob" gives "D:\movie\vts_01_1.vob". If no word
			' character comes before ":\", an empty string is added, since Match.Value is "" on
			' failure. Lines whose path starts with "/", after the file number if any, are taken
			' from the "/" on: "0 /movie/vts_01_1.vob" gives "/movie/vts_01_1.vob".
			If StringHelp.Contains(line, ":\") OrElse Regex.IsMatch(line, "^(\d+ )?/") Then
				ret.Add(Regex.Match(line, "\w:\\.+$|/.+$").Value)
			End If
		Next

		Return ret
	End Function

	''' <summary>
	''' Acts on g.ShutdownState once called. It does nothing when the state is Disabled or g.IsJob
	''' is set. Otherwise p is kept in OldProfile and the main form is closed before any power
	''' action. The power action then runs only if s.RestrainShutdown is empty or names no running
	''' process.
	''' </summary>
	Public Sub ShutdownPC()
		If g.ShutdownState = DVX.ShutdownState.Disabled OrElse g.IsJob Then
			Return
		End If

		OldProfile = p
		' The main form is closed even when RestrainShutdown then holds back the power action.
		g.Main.Close()

		' GetProcessesByName expects a process name without the .exe extension, so
		' RestrainShutdown must be written that way. Any running process of that name blocks every
		' power action.
		If s.RestrainShutdown = "" OrElse Process.GetProcessesByName(s.RestrainShutdown).Length = 0 Then
			If g.ShutdownState = DVX.ShutdownState.Shutdown Then
				WindowsController.ExitWindows(RestartOptions.PowerOff, False)
			ElseIf g.ShutdownState = DVX.ShutdownState.Standby Then
				' SetSuspendState is called with True as its first argument only for Hibernate and
				' with False for Standby. The other two arguments are False in both cases.
				Win32.SetSuspendState(False, False, False)
			ElseIf g.ShutdownState = DVX.ShutdownState.Hibernate Then
				Win32.SetSuspendState(True, False, False)
			End If
		End If
	End Sub

	''' <summary>
	''' True only when every bit of flag is set in flags. With flags 6, flag 2 gives 6 And 2 = 2, so
	''' True, while flag 3 gives 2, not 3, so False. A flag of 0 always gives True.
	''' </summary>
	Public Function ContainsFlag(ByVal flags As Int32, ByVal flag As Int32) As Boolean
		Return (flags And flag) = flag
	End Function

	''' <summary>
	''' Shortens every run of NewLine after a NewLine2 down to NewLine2 alone. One Replace pass can
	''' leave a fresh NewLine2 &amp; NewLine pair where a longer run was cut, so the loop repeats
	''' until Contains finds none.
	''' </summary>
	Public Function FixDistance(ByVal st As String) As String
		While StringHelp.Contains(st, NewLine2 & NewLine)
			st = Replace(st, NewLine2 & NewLine, NewLine2)
		End While

		Return st
	End Function

	''' <summary>
	''' Stores a credits start frame and its frame rate in p, then adds the trim through
	''' g.Main.AddTrim. It refuses with a warning when p.TargetSeconds differs from p.SourceSeconds.
	''' Credits can therefore be set only while the target length still equals the source length.
	''' </summary>
	Public Sub SetCredits(ByVal creditsStart As Int32, ByVal frameRate As Double)
		If p.TargetSeconds <> p.SourceSeconds Then
			Message.Exclamation(Res("ResCreditsButCutted2"), Res("Warning"))
		Else
			' The frame rate is stored as a string under CreditsStartFrameRate. Double.ToString
			' uses the current culture, so the decimal sign follows the user's locale.
			p.SetString("CreditsStartFrameRate", frameRate.ToString)
			p.CreditsStart = creditsStart
			' AddTrim is called after CreditsStart is set, so anything it reads from p already
			' holds the new start.
			g.Main.AddTrim()
			MessageBoxHelp.Show(Res("Operation Successful"), Res("Operation Successful"), MessageBoxIcon.Information)
		End If
	End Sub

	''' <summary>
	''' Returns the display aspect ratio of the cropped picture. It takes the crop's share of the
	''' width, divides by the crop's share of the height, and multiplies by the display ratio of the
	''' full frame. When p.SourceWidth is 0 or less, the frame is taken as 720x576.
	''' </summary>
	Public Function GetRatio() As Double
		Dim croppedHeight, croppedWidth, displayRatio As Double
		Dim width As Int32 = 720
		Dim height As Int32 = 576

		If p.SourceWidth > 0 Then
			width = p.SourceWidth
			height = p.SourceHeight
		End If

		croppedWidth = width - p.CropLeft - p.CropRight
		croppedHeight = height - p.CropTop - p.CropBottom

		' The ratio is 1.333 (4/3) by default and 1.778 when p.Source169 is set. With p.ITU set it
		' becomes 1.823 for 16:9, 1.367 for 480 lines, or 1.368 for other heights.
		displayRatio = 1.333

		If p.Source169 Then
			displayRatio = 1.778
		End If

		If p.ITU Then
			If p.Source169 Then
				displayRatio = 1.823
			ElseIf height = 480 Then
				displayRatio = 1.367
			Else
				displayRatio = 1.368
			End If
		End If

		' For any p.SourceHeight other than 576 or 480, the ratio is the frame's own width /
		' height, overriding the 16:9 and ITU choices. For 1280x720 that gives 1.778.
		If p.SourceHeight <> 576 AndAlso p.SourceHeight <> 480 Then
			displayRatio = width / height
		End If

		' Example: a 720x576 frame, not 16:9, no ITU, with 8 pixels cropped left and right, gives
		' (704/720) / (576/576) * 1.333 = 0.9778 * 1.333 ≈ 1.303.
		Return (croppedWidth / width) / (croppedHeight / height) * displayRatio
	End Function

	''' <summary>
	''' Lists the audio streams found in files in the source directory whose names end with "Stream
	''' Information.txt", after a first Disabled entry with an empty ID. On each line, the stream
	''' type is the text after "Audio - " and before "/ LBA", with " / DRC" removed. The stream's ID
	''' is the first four characters of the line. When no stream is found, a single 0x80 entry is
	''' added, so the list always has at least two entries.
	''' </summary>
	Public Function GetAudiostreams() As ObjectList
		Dim mpgNameLength As Int32
		Dim audioType As String
		Dim ret As New ObjectList
		Dim currentLine As String
		Dim lines() As String

		mpgNameLength = Filepath.GetName(p.Source).Length - 3
		audioType = ""
		ret.Add(New Audiostream(Res("Disabled"), ""))

		For Each i As String In DirectoryHelp.GetFilePaths(Filepath.GetDir(p.Source))
			' EndsWith accepts any file name with that ending, so several matching files add all
			' their streams, in the order GetFilePaths returns them.
			If i.EndsWith("Stream Information.txt") Then
				lines = StringHelp.SplitLines(StringHelp.FromFile(i))

				For Each line As String In lines
					currentLine = line
					' A line for which this extraction gives an empty string adds nothing.
					audioType = StringHelp.GetRight(StringHelp.GetLeft(currentLine, "/ LBA"), "Audio - ")

					If audioType <> "" Then
						ret.Add(New Audiostream(audioType.Replace(" / DRC", ""), StringHelp.GetLeft(currentLine, 4)))
					End If
				Next
			End If
		Next

		If ret.Count = 1 Then
			ret.Add(New Audiostream("0x80", "0x80"))
		End If

		Return ret
	End Function

	''' <summary>
	''' A match means the candidate name occurs anywhere in value, compared in lower case, so
	''' "English (5.1)" matches English. Matches from cultures and from the help table go through
	''' LanguageItem.FromID2. Nothing is returned when no name is found.
	''' </summary>
	Public Function GetLanguage(ByVal value As String) As LanguageItem
		'Search the cultures first, then the language items and the help language items
		Dim cultures() As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.NeutralCultures)

		' The first culture, in the order GetCultures returns them, whose display, English or
		' native name occurs in value decides. A value that holds two language names therefore
		' gets whichever culture comes first.
		For Each c As System.Globalization.CultureInfo In cultures
			If StringHelp.Contains(value.ToLower, c.DisplayName.ToLower) Then
				Return LanguageItem.FromID2(c.TwoLetterISOLanguageName)
			ElseIf StringHelp.Contains(value.ToLower, c.EnglishName.ToLower) Then
				Return LanguageItem.FromID2(c.TwoLetterISOLanguageName)
			ElseIf StringHelp.Contains(value.ToLower, c.NativeName.ToLower) Then
				Return LanguageItem.FromID2(c.TwoLetterISOLanguageName)
			End If
		Next

		' A match here returns the row itself, so its three-letter code is kept. The help table
		' has no three-letter codes, so its matches are rebuilt through FromID2 below.
		For Each li As LanguageItem In g.LanguageItems
			If StringHelp.Contains(value.ToLower, li.Name.ToLower) Then
				Return li
			End If
		Next

		For Each li As LanguageItem In g.LanguageItemsHelp
			If StringHelp.Contains(value.ToLower, li.Name.ToLower) Then
				Return LanguageItem.FromID2(li.ID2)
			End If
		Next

		Return Nothing
	End Function

	''' <summary>
	''' Reports whether value mentions li under any name this code knows. That covers li's own name,
	''' any help-table name sharing its two-letter code, and the English or display name of the
	''' culture built from that code.
	''' </summary>
	Public Function IsLanguage(ByVal li As LanguageItem, ByVal value As String) As Boolean
		If StringHelp.Contains(value.ToLower, li.Name.ToLower) Then
			Return True
		End If

		' Only help rows with the same two-letter code count, so a different language whose name
		' happens to occur in value does not give True.
		For Each i As LanguageItem In g.LanguageItemsHelp
			If i.ID2 = li.ID2 AndAlso StringHelp.Contains(value.ToLower, i.Name.ToLower) Then
				Return True
			End If
		Next

		Try
			' The CultureInfo constructor throws for a code the platform does not know. The Catch
			' turns that into False through the final Return.
			Dim tmp As New Globalization.CultureInfo(li.ID2)

			If StringHelp.Contains(value.ToLower, tmp.EnglishName.ToLower) OrElse _
				StringHelp.Contains(value.ToLower, tmp.DisplayName.ToLower) Then

				Return True
			End If
		Catch ex As Exception

		End Try

		Return False
	End Function

	''' <summary>
	''' Replaces each %name% token with a value from p, Target, Paths, CommonDirs or the
	''' application, then resolves %package:...% and %translate:...% tokens. A Nothing input gives
	''' an empty string. Tokens are replaced in a fixed order and values go in as they are, so a
	''' value holding token text is expanded only if that token comes later. Most directory tokens
	''' pass through TrimSeparator, but %demux_target_dir% is inserted as p.DemuxTargetDir.ToString
	''' gives it.
	''' </summary>
	Public Function SolveMacros(ByVal value As String) As String
		If value Is Nothing Then
			Return ""
		End If

		If StringHelp.Contains(value, "%version%") Then
			value = value.Replace("%version%", Application.ProductVersion)
		End If

		If StringHelp.Contains(value, "%demux_target_dir%") Then
			value = value.Replace("%demux_target_dir%", p.DemuxTargetDir.ToString)
		End If

		If StringHelp.Contains(value, "%source_width%") Then
			value = value.Replace("%source_width%", p.SourceWidth.ToString)
		End If

		If StringHelp.Contains(value, "%source_height%") Then
			value = value.Replace("%source_height%", p.SourceHeight.ToString)
		End If

		If StringHelp.Contains(value, "%source_seconds%") Then
			value = value.Replace("%source_seconds%", p.SourceSeconds.ToString)
		End If

		If StringHelp.Contains(value, "%source_frames%") Then
			value = value.Replace("%source_frames%", p.SourceFrames.ToString)
		End If

		If StringHelp.Contains(value, "%source_rate%") Then
			value = value.Replace("%source_rate%", p.SourceRate.ToString)
		End If

		If StringHelp.Contains(value, "%source_file%") Then
			value = value.Replace("%source_file%", p.Source)
		End If

		If StringHelp.Contains(value, "%source_dir%") Then
			value = value.Replace("%source_dir%", Filepath.TrimSeparator(Filepath.GetDir(p.Source)))
		End If

		If StringHelp.Contains(value, "%source_name%") Then
			value = value.Replace("%source_name%", Filepath.GetName(p.Source))
		End If

		If StringHelp.Contains(value, "%target_width%") Then
			value = value.Replace("%target_width%", p.Width.ToString)
		End If

		If StringHelp.Contains(value, "%target_height%") Then
			value = value.Replace("%target_height%", p.Height.ToString)
		End If

		If StringHelp.Contains(value, "%target_seconds%") Then
			value = value.Replace("%target_seconds%", p.TargetSeconds.ToString)
		End If

		If StringHelp.Contains(value, "%target_frames%") Then
			' Because of the Contains checks, Target.GetFrames and Target.GetRate run only when
			' their tokens appear.
			value = value.Replace("%target_frames%", Target.GetFrames.ToString)
		End If

		If StringHelp.Contains(value, "%target_rate%") Then
			value = value.Replace("%target_rate%", Target.GetRate.ToString)
		End If

		If StringHelp.Contains(value, "%target_megabyte%") Then
			value = value.Replace("%target_megabyte%", p.Size.ToString)
		End If

		If StringHelp.Contains(value, "%target_kilobyte%") Then
			' %target_kilobyte% is p.Size times 1024, so a size of 700 gives 716800.
			value = value.Replace("%target_kilobyte%", (p.Size * 1024).ToString)
		End If

		If StringHelp.Contains(value, "%target_file%") Then
			value = value.Replace("%target_file%", p.TargetPath)
		End If

		If StringHelp.Contains(value, "%target_dir%") Then
			value = value.Replace("%target_dir%", Filepath.TrimSeparator(Filepath.GetDir(p.TargetPath)))
		End If

		If StringHelp.Contains(value, "%target_name%") Then
			value = value.Replace("%target_name%", p.Name)
		End If

		If StringHelp.Contains(value, "%crop_width%") Then
			' Crop sizes are the source size less the crop on both sides. A width of 720 with 8
			' cropped left and 8 right gives 704.
			value = value.Replace("%crop_width%", (p.SourceWidth - p.CropLeft - p.CropRight).ToString)
		End If

		If StringHelp.Contains(value, "%crop_height%") Then
			value = value.Replace("%crop_height%", (p.SourceHeight - p.CropTop - p.CropBottom).ToString)
		End If

		If StringHelp.Contains(value, "%left%") Then
			value = value.Replace("%left%", p.CropLeft.ToString)
		End If

		If StringHelp.Contains(value, "%top%") Then
			value = value.Replace("%top%", p.CropTop.ToString)
		End If

		If StringHelp.Contains(value, "%right%") Then
			value = value.Replace("%right%", p.CropRight.ToString)
		End If

		If StringHelp.Contains(value, "%bottom%") Then
			value = value.Replace("%bottom%", p.CropBottom.ToString)
		End If

		If StringHelp.Contains(value, "%video_bitrate%") Then
			value = value.Replace("%video_bitrate%", p.Bitrate.ToString)
		End If

		If StringHelp.Contains(value, "%audio_bitrate%") Then
			' %audio_bitrate% is the sum of both audio tracks' bitrates, so 192 and 128 give 320.
			value = value.Replace("%audio_bitrate%", (p.Audio0.Bitrate + p.Audio1.Bitrate).ToString)
		End If

		If StringHelp.Contains(value, "%audio_file1%") Then
			value = value.Replace("%audio_file1%", p.Audio0.File)
		End If

		If StringHelp.Contains(value, "%audio_file2%") Then
			value = value.Replace("%audio_file2%", p.Audio1.File)
		End If

		If StringHelp.Contains(value, "%subtitle_file1%") Then
			value = value.Replace("%subtitle_file1%", p.Audio0.Subtitle)
		End If

		If StringHelp.Contains(value, "%subtitle_file2%") Then
			value = value.Replace("%subtitle_file2%", p.Audio1.Subtitle)
		End If

		If StringHelp.Contains(value, "%dvx_dir%") Then
			value = value.Replace("%dvx_dir%", Filepath.TrimSeparator(CommonDirs.Startup))
		End If

		If StringHelp.Contains(value, "%system_dir%") Then
			value = value.Replace("%system_dir%", Filepath.TrimSeparator(CommonDirs.System))
		End If

		If StringHelp.Contains(value, "%programs_dir%") Then
			value = value.Replace("%programs_dir%", Filepath.TrimSeparator(CommonDirs.Programs))
		End If

		If StringHelp.Contains(value, "%avisynth_plugin_dir%") Then
			value = value.Replace("%avisynth_plugin_dir%", Filepath.TrimSeparator(Paths.AviSynthPluginsDir.Path))
		End If

		If StringHelp.Contains(value, "%source_files_comma_separated%") Then
			' The comma and blank variants use JoinQuotes, and only the _no_quotes variant uses
			' Join. The comma token with its closing percent sign does not occur inside the longer
			' _no_quotes token, so each is replaced only where it appears whole.
			value = value.Replace("%source_files_comma_separated%", p.SourceFiles.JoinQuotes(","))
		End If

		If StringHelp.Contains(value, "%source_files_comma_separated_no_quotes%") Then
			value = value.Replace("%source_files_comma_separated_no_quotes%", p.SourceFiles.Join(","))
		End If

		If StringHelp.Contains(value, "%source_files_blank_separated%") Then
			value = value.Replace("%source_files_blank_separated%", p.SourceFiles.JoinQuotes(" "))
		End If

		If StringHelp.Contains(value, "%credits_start%") Then
			' %credits_start% is replaced here, so WriteAVSScripts comments out
			' Trim(0,%credits_start%) before calling this.
			value = value.Replace("%credits_start%", p.CreditsStart.ToString)
		End If

		If StringHelp.Contains(value, "%settings_dir%") Then
			value = value.Replace("%settings_dir%", Filepath.TrimSeparator(Paths.SettingsDir.Path))
		End If

		If StringHelp.Contains(value, "%compressibility%") Then
			' The value is rounded to three places and any comma turned into a dot. So 0.23456 is
			' written as 0.235 whether the locale uses a dot or a comma as its decimal sign.
			value = value.Replace("%compressibility%", Math.Round(p.Comresibility, 3).ToString.Replace(",", "."))
		End If

		' This runs after every path macro has gone in and before the %package:% paths, so package
		' paths keep their own doubled separators. A "\\" in the text becomes a single "\",
		' except where it starts the text or follows whitespace or a quote, as a UNC path does.
		If StringHelp.Contains(value, "\\") Then
			value = Regex.Replace(value, "(?<=[^\s""])\\\\", "\")
		End If

		If StringHelp.Contains(value, "%package:") Then
			' Each %package:Name% becomes Paths.GetPath(Name). The lazy group stops at the next
			' percent sign, so a name cannot contain %. Regex.Replace swaps every copy of a token
			' at once, so later matches for the same name find nothing left to replace.
			Dim matches As MatchCollection =
				Regex.Matches(value, "%package:(.+?)%")

			For Each i As Match In matches
				value = Regex.Replace(value, "%package:" & i.Groups(1).Value & "%", Paths.GetPath(i.Groups(1).Value))
			Next
		End If

		If StringHelp.Contains(value, "%translate:") Then
			' Translate tokens are solved last, so translated text is not scanned for the other
			' tokens.
			value = SolveTranslateMacro(value)
		End If

		Return value
	End Function

	''' <summary>
	''' Replaces %translate:key% tokens with Res(key), one key at a time. String.Replace swaps every
	''' copy of the first token found, and then the method calls itself on the result until no token
	''' is left. The recursion depth is therefore the number of distinct keys. The lazy group ends
	''' the key at the next percent sign, so "%translate:Edit Menu%..." looks up Edit Menu.
	''' </summary>
	Public Function SolveTranslateMacro(ByVal value As String) As String
		Dim reg As New Regex("%translate:(.+?)%")
		Dim m As Match = reg.Match(value)

		If m.Success Then
			value = value.Replace(m.Value, Res(m.Groups(1).Value))
			Return SolveTranslateMacro(value)
		End If

		Return value
	End Function

	''' <summary>
	''' Compiles code as the body of Function EvalCode in a class named Eval, in memory, with only
	''' System.dll referenced. It then creates an instance of that class and returns what EvalCode
	''' returns. code must be Visual Basic statements such as "Return 6 * 7", which gives 42. On
	''' compile errors each error text is shown through Message.Error, and the function ends without
	''' a Return, which in Visual Basic gives Nothing.
	''' </summary>
	Public Function Eval(ByVal code As String) As Object
		Dim cp As New CompilerParameters()
		cp.ReferencedAssemblies.Add("System.dll")
		' /t:library builds a DLL without an entry point, since the code is reached only through
		' reflection.
		cp.CompilerOptions = "/t:library"
		cp.GenerateInMemory = True
		Dim src As String
		src = "Imports System" & vbCrLf &
			"Class Eval" & vbCrLf &
				"function EvalCode()" & vbCrLf &
			code & vbCrLf &
			"End Function " & vbCrLf &
			"End Class"
		Dim cr As CompilerResults = New VBCodeProvider().CreateCompiler().CompileAssemblyFromSource(cp, src)

		If cr.Errors.Count > 0 Then
			For Each ce As CompilerError In cr.Errors
				Message.Error(ce.ErrorText)
			Next
		Else
			Dim o As Object = cr.CompiledAssembly.CreateInstance("Eval")
			' The method is found by name through reflection and invoked with no arguments on the
			' new instance.
			Return o.GetType.GetMethod("EvalCode").Invoke(o, Nothing)
		End If
	End Function

	''' <summary>
	''' Marks a control with an orange background, or resets it to the window colour.
	''' </summary>
	Public Sub Highlight(ByVal val As Boolean, ByVal ct As Control)
		If val Then
			ct.BackColor = Color.Orange
		Else
			ct.BackColor = SystemColors.Window
		End If
	End Sub

	''' <summary>
	''' The Label overload resets to SystemColors.Control instead, so a label returns to the dialog
	''' background. The compiler picks it only when the argument's declared type is Label.
	''' </summary>
	Public Sub Highlight(ByVal val As Boolean, ByVal lb As Label)
		If val Then
			lb.BackColor = Color.Orange
		Else
			lb.BackColor = SystemColors.Control
		End If
	End Sub

	''' <summary>
	''' Returns CDbl(value) when StringHelp.IsNumeric accepts the text, otherwise defaultValue,
	''' which is 1 unless given. defaultValue is an Int32 that widens to Double on return. CDbl
	''' reads the text using the current culture.
	''' </summary>
	Public Function GetDbl(ByVal value As String, Optional ByVal defaultValue As Int32 = 1) As Double
		If Not StringHelp.IsNumeric(value) Then
			Return defaultValue
		Else
			Return CDbl(value)
		End If
	End Function

	Public Sub BlockPainting(ByVal control As Control)
		' WM_SETREDRAW with 0 stops the control from repainting. Every call must be paired with
		' ContinuePainting, or the control stays frozen.
		SendMessage(control.Handle, WM_SETREDRAW, 0, 0)
	End Sub

	Public Sub ContinuePainting(ByVal control As Control)
		' Turning redraw back on does not repaint by itself, so Refresh puts the changes made in
		' the meantime on screen.
		SendMessage(control.Handle, WM_SETREDRAW, 1, 0)
		control.Refresh()
	End Sub

	''' <summary>
	''' Adjusts the crop so that each side is even and the cropped size is a multiple of
	''' p.CropWidthMod and p.CropHightMod. Any remainder is taken from the left and top sides only.
	''' </summary>
	Public Sub FixMod()
		' Odd crops are rounded up to the next even number first.
		If p.CropLeft Mod 2 <> 0 Then p.CropLeft += 1

		If p.CropTop Mod 2 <> 0 Then p.CropTop += 1

		If p.CropRight Mod 2 <> 0 Then p.CropRight += 1

		If p.CropBottom Mod 2 <> 0 Then p.CropBottom += 1

		' The remainder after dividing the cropped size by the mod is added to the left and top
		' crop, which makes the cropped width and height exact multiples. Example: width 720 with
		' crops 7 and 9 becomes 8 and 10, cropped width 702. Mod 16 leaves 14, so CropLeft becomes
		' 22 and the width 688 = 43 × 16.
		Dim widthMod As Int32 = (p.SourceWidth - p.CropLeft - p.CropRight) Mod p.CropWidthMod
		Dim heightMod As Int32 = (p.SourceHeight - p.CropTop - p.CropBottom) Mod p.CropHightMod

		If widthMod <> 0 Then p.CropLeft += widthMod
		If heightMod <> 0 Then p.CropTop += heightMod

		' The calculator is refreshed after the crop values change so that it shows them.
		g.Calculator.UpdateControls()
	End Sub

	''' <summary>
	''' Rounds value to the nearest multiple of modValue, with CInt sending halves to the even
	''' neighbour. For 270 with 16, 16.875 rounds to 17, giving 272. For 264 with 16, 16.5 rounds to
	''' 16, giving 256. A modValue of 0 returns value unchanged instead of dividing by zero.
	''' </summary>
	Public Function FixMod(ByVal value As Int32, ByVal modValue As Int32) As Int32
		If modValue = 0 Then
			Return value
		End If

		If value Mod modValue <> 0 Then
			Return CInt(value / modValue) * modValue
		Else
			Return value
		End If
	End Function

	''' <summary>
	''' Shows an open-file dialog filtered by f, starting in the folder stored as SourceDir, and
	''' puts the chosen path into c.Text. The chosen file's folder is stored back as SourceDir, so
	''' the next dialog opens there. A cancelled dialog leaves both unchanged.
	''' </summary>
	Public Sub SelectFile(ByVal c As Control, Optional ByVal f As String = "")
		Dim d As New OpenFileDialog
		d.Filter = f
		d.InitialDirectory = s.GetString("SourceDir")
		d.ShowDialog()

		If d.FileName <> "" Then
			s.SetString("SourceDir", Filepath.GetDir(d.FileName))
			c.Text = d.FileName
		End If
	End Sub

	''' <summary>
	''' Finds the smallest width, stepping from 0 by p.ResizeWidthMod, at which width times height
	''' reaches p.AutoResizeResolution. Height is width / GetRatio rounded to a multiple of
	''' p.ResizeHeightMod. Example with ratio 1.303, both mods 16 and a resolution of 300000: 624
	''' gives 479, then 480, for an area of 299520, which is too small. 640 gives 491, then 496, for
	''' 317440, which ends the loop.
	''' </summary>
	Public Sub AutoResize()
		Dim resizeHeight As Int32
		Dim resizeWidth As Int32

		Do Until resizeWidth * resizeHeight >= p.AutoResizeResolution
			resizeWidth += p.ResizeWidthMod
			resizeHeight = g.FixMod(CInt(resizeWidth / g.GetRatio()), p.ResizeHeightMod)

			' A height of 0 falls back to p.Width and p.Height, and the loop condition is then
			' tested on that size.
			If resizeHeight = 0 Then
				resizeWidth = p.Width
				resizeHeight = p.Height
			End If
		Loop

		' The result goes into the calculator's text boxes, not into p directly.
		g.Calculator.tbTargetWidth.Text = resizeWidth.ToString
		g.Calculator.tbTargetHeight.Text = resizeHeight.ToString
	End Sub

	''' <summary>
	''' Writes the scripts with p.AviSynthAutoCrop appended to the source script, opens the
	''' resulting _Source.avs through AVIFile, and waits for AutoCrop.log in the source folder. It
	''' then reads four comma-separated numbers from between the parentheses on the log's first
	''' line: left, top, and the kept width and height. Right and bottom are derived from the source
	''' size.
	''' </summary>
	Public Sub AutoCrop()
		g.WriteAVSScripts(False, p.AviSynthAutoCrop)
		Dim avi As New AVIFile
		avi.Open(Filepath.GetDirAndName(p.Source) & "_Source.avs")

		' When FileHelp.Wait reports no log, the file is closed and an error shown, and the crop
		' values stay unchanged.
		If Not FileHelp.Wait(Filepath.GetDir(p.Source) & "AutoCrop.log") Then
			avi.Close()
			MessageBoxHelp.Show("AutoCrop failed.", "DVX Error", MessageBoxIcon.Error)

			Return
		End If

		avi.Close()

		Dim line As String = StringHelp.SplitLines(StringHelp.FromFile(Filepath.GetDir(p.Source) & "AutoCrop.log"))(0)
		Dim result As String() = StringHelp.Split(StringHelp.GetRight(StringHelp.GetLeft(line, ")"), "("), ",")
		p.CropLeft = CInt(result(0))
		p.CropTop = CInt(result(1))
		' Example: a first line of (8,72,704,432) on a 720x576 source gives left 8 and top 72.
		' Right is 720 - 8 - 704 = 8 and bottom is 576 - 72 - 432 = 72.
		p.CropRight = p.SourceWidth - p.CropLeft - CInt(result(2))
		p.CropBottom = p.SourceHeight - p.CropTop - CInt(result(3))

		' A crop that would leave 10 pixels or fewer is dropped for that axis. With width 720, a
		' left crop of 360 and a right crop of 355 give 725 ≥ 720, so both become 0.
		If p.CropLeft + p.CropRight + 10 >= p.SourceWidth Then
			p.CropLeft = 0
			p.CropRight = 0
		End If

		If p.CropTop + p.CropBottom + 10 >= p.SourceHeight Then
			p.CropTop = 0
			p.CropBottom = 0
		End If

		' The log is deleted afterwards, so the next run's Wait cannot find this one.
		FileHelp.Delete(Filepath.GetDir(p.Source) & "AutoCrop.log")
	End Sub

	''' <summary>
	''' Tries the current horizontal crop and three wider ones, each adding half of p.CropWidthMod
	''' to both left and right. That shrinks the cropped width by one full mod per step, so a mod of
	''' 16 turns 8/8 into 16/16, 24/24 and 32/32. The four tests are sorted with Array.Sort and the
	''' first is taken. Only the left and right crops change.
	''' </summary>
	Public Sub SmartCrop()
		' Each CropTest records GetAspectError for the crop at that moment, so each test must be
		' created after the change to p.CropLeft and p.CropRight.
		Dim initial As New CropTest(GetAspectError(), p.CropLeft, p.CropRight)
		Dim widthMod As Int32 = CInt(p.CropWidthMod / 2)

		p.CropLeft += widthMod
		p.CropRight += widthMod
		Dim minusOne As New CropTest(GetAspectError(), p.CropLeft, p.CropRight)

		p.CropLeft += widthMod
		p.CropRight += widthMod
		Dim minusTwo As New CropTest(GetAspectError(), p.CropLeft, p.CropRight)

		p.CropLeft += widthMod
		p.CropRight += widthMod
		Dim minusThree As New CropTest(GetAspectError(), p.CropLeft, p.CropRight)

		Dim all() As CropTest = New CropTest() {initial, minusOne, minusTwo, minusThree}

		'absolute error values
		For i As Integer = 0 To all.Length - 1
			all(i).AE = Math.Abs(all(i).AE)
		Next

		' Array.Sort needs CropTest to be comparable and orders the four by that comparison.
		' Because the errors are already non-negative, an error of -2 and one of +2 rank alike.
		Array.Sort(all)

		' The result is applied only when the chosen left crop is at most 16. Otherwise p goes
		' back to the starting crop, which the calculator already shows.
		If all(0).Left <= 16 Then
			p.CropLeft = all(0).Left
			p.CropRight = all(0).Right
			g.Calculator.UpdateControls()
		Else
			p.CropLeft = initial.Left
			p.CropRight = initial.Right
		End If
	End Sub

	''' <summary>
	''' Gives the percentage by which GetRatio exceeds the target ratio p.Width / p.Height. A ratio
	''' of 1.303 against 640/496 = 1.290 gives about +1.0, and a smaller ratio gives a negative
	''' value.
	''' </summary>
	Private Function GetAspectError() As Double
		Return (g.GetRatio() / (p.Width / p.Height)) * 100 - 100
	End Function

	''' <summary>
	''' Opens page in the help file found through Paths.GetPath("DVX Help"), using a new Control as
	''' parent. It does nothing when that file does not exist.
	''' </summary>
	Public Sub ShowHelp(ByVal page As String)
		Dim helpFilepath As String = Paths.GetPath("DVX Help")

		If IO.File.Exists(helpFilepath) Then
			Help.ShowHelp(New Control, helpFilepath, HelpNavigator.Topic, page)
		End If
	End Sub

	''' <summary>
	''' Starts a millisecond timer from Environment.TickCount. ShowPerformanceTestResult reports the
	''' time since the latest call to this.
	''' </summary>
	Public Sub StartPerformanceTest()
		PerformanceTestStart = Environment.TickCount
	End Sub

	Public Sub ShowPerformanceTestResult()
		' The elapsed time is shown in milliseconds as a bare number. If StartPerformanceTest was
		' never called, the start is 0 and the result is the tick count itself.
		Message.Info((Environment.TickCount - PerformanceTestStart).ToString(), "Performance Test")
	End Sub

End Class
