Imports System.Reflection

''' <summary>
''' The current project (p), saved as .dvx by FieldSerialization. Simple fields get their default
''' when the object is created; fields without an initializer stay Nothing until Init assigns a
''' default taken from the settings.
''' </summary>
<Serializable()> _
Public Class DVXProject
    Implements IFieldSerializationObject

#Region "<Project with Version()>"
    <Version("111")> Public Already As String = ""
    <Version("111")> Public AssistantARErrorMax As Single = 2
    <Version("111")> Public AssistantARErrorMin As Single = -2
    <Version("111")> Public AssistantBitrateMax As Integer = 2000
    <Version("111")> Public AssistantBitrateMin As Integer = 500
    <Version("111")> Public AssistantCompTestMax As Integer = 75
    <Version("111")> Public AssistantCompTestMin As Integer = 60
    <Version("111")> Public AssistantResolutionMax As Integer = 250000
    <Version("111")> Public AssistantResolutionMin As Integer = 150000
    <Version("111")> Public Audio0 As AudioSettings
    <Version("111")> Public Audio1 As AudioSettings
    ''' <summary>
    ''' Init puts the "Disabled" entry here, as Global.GetAudiostreams does, so the stream combo
    ''' boxes are never empty when an audio track selects its stream.
    ''' </summary>
    <Version("111")> Public Audiostreams As ObjectList
    <Version("111")> Public AutoChangeSize As Boolean
    <Version("111")> Public AutoCompTest As Boolean
    <Version("111")> Public AutoCropAndResize As Boolean = True
    <Version("111")> Public AutoResizeResolution As Integer = 200000
    <Version("111")> Public AviSynthAutoCrop As String = "AutoCrop(mode=2)"
    <Version("111")> Public AviSynthExtras As String = ""
    <Version("111")> Public AviSynthInfo As String = "Info()"
    <Version("111")> Public AVS As String
    <Version("111")> Public AVSCredits As String
    <Version("111")> Public Bitrate As Integer
    <Version("111")> Public BurnerCL As String = ""
    <Version("111")> Public CalcBitrate As Boolean = True
    <Version("111")> Public CalcSize As Boolean
    <Version("111")> Public CDSize As Integer = 700
    <Version("111")> Public Chapters As String = ""
    <Version("111")> Public Codec As Encoder
    ''' <summary>
    ''' Percent of the frames the compressibility check encodes.
    ''' </summary>
    <Version("111")> Public CompTest As Integer = 5
    <Version("111")> Public Comresibility As Double
    <Version("111")> Public Container As String
    <Version("111")> Public CreditsStart As Integer
    <Version("111")> Public CropBottom As Integer
    <Version("111")> Public CropHightMod As Integer = 16
    <Version("111")> Public CropLeft As Integer
    <Version("111")> Public CropRight As Integer
    <Version("111")> Public CropTop As Integer
    <Version("111")> Public CropWidthMod As Integer = 16
    <Version("111")> Public DecryptCreateTargetDirAuto As Boolean = True
    <Version("111")> Public DecryptDefaultTargetDir As String = ""
    <Version("111")> Public DecryptDemuxAudio As Boolean = True
    <Version("111")> Public DecryptShowDialog As Boolean = True
    <Version("111")> Public DecryptStartAuto As Boolean
    <Version("111")> Public DefaultTargetDir As String = ""
    <Version("111")> Public DemuxAVIDecode As Boolean
    <Version("111")> Public DemuxAVIDemux As Boolean
    <Version("111")> Public DemuxAVIDisabled As Boolean = True
    <Version("111")> Public DemuxDecode As Boolean
    <Version("111")> Public DemuxDisabled As Boolean = True
    <Version("111")> Public DemuxProcessLater As Boolean
    <Version("111")> Public DemuxPVAStrumento As Boolean
    <Version("111")> Public DemuxShowDialog As Boolean
    <Version("111")> Public DemuxSubtitles As Boolean
    <Version("111")> Public DemuxTargetDir As String = "%source_dir%"
    <Version("111")> Public DemuxX1 As Boolean
    <Version("111")> Public DemuxX2 As Boolean
    <Version("111")> Public DemuxX3 As Boolean
    <Version("111")> Public DemuxX4 As Boolean
    <Version("111")> Public DGIndex As Boolean
    <Version("111")> Public DGIndexCommandlineDefinition As CommandlineDefinition
    <Version("111")> Public DVD2AVI As Boolean = True
    <Version("111")> Public DVD2AVICommandlineDefinition As CommandlineDefinition
    <Version("111")> Public Files As New StringList
    <Version("111")> Public FilesKB As Integer
    <Version("111")> Public Height As Integer
    <Version("111")> Public ITU As Boolean
    <Version("111")> Public MkvmergeARCustom As Boolean
    <Version("111")> Public MkvmergeARCustomValue As String = ""
    <Version("111")> Public MkvmergeDesiredAR As Boolean
    <Version("111")> Public MkvmergeDesiredARIfNoResize As Boolean
    <Version("111")> Public MkvmergeEnabled As Boolean
    <Version("111")> Public MkvmergeHeAAC As Boolean
    <Version("111")> Public MkvmergeTitle As String = "%target_name%"
    <Version("111")> Public Mux3ivxMP4 As Boolean
    <Version("111")> Public Name As String = ""
    <Version("111")> Public ResizeHeightMod As Integer = 16
    <Version("111")> Public ResizeWidthMod As Integer = 16
    <Version("111")> Public Size As Integer = 700
    <Version("111")> Public Source As String = ""
    <Version("111")> Public Source169 As Boolean
    <Version("111")> Public SourceFiles As New StringList
    <Version("111")> Public SourceFrames As Integer
    <Version("111")> Public SourceHeight As Integer
    <Version("111")> Public SourceRate As Double
    <Version("111")> Public SourceSeconds As Integer
    <Version("111")> Public SourceWidth As Integer
    <Version("111")> Public Split As Boolean
    <Version("111")> Public StringTable As New Hashtable
    <Version("111")> Public Subtitles As New ObjectList
    <Version("111")> Public TargetPath As String = ""
    <Version("111")> Public TargetSeconds As Integer
    <Version("111")> Public UseVirtualDub As Boolean
    <Version("111")> Public VirtualDubModScript As String = ""
    <Version("111")> Public VolumeName As String = ""
    <Version("111")> Public Width As Integer
    <Version("111")> Public XCD As Boolean
    <Version("111")> Public XCDForm2Extension As String = "avi"
#End Region

    Public Sub SetString(ByVal key As String, ByVal value As String)
        StringTable.Item(key) = value
    End Sub

    ''' <summary>
    ''' A missing key gives Nothing, which compares equal to "".
    ''' </summary>
    Public Function GetString(ByVal key As String) As String
        Try
            Return CStr(StringTable.Item(key))
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Assigns defaults only to fields that are still Nothing, so loaded values are kept. Needs s
    ''' to be loaded: container, codec and audio tracks come from the settings.
    ''' </summary>
    Public Sub Init() Implements IFieldSerializationObject.Init
        If Container Is Nothing Then Container = s.Containers(0)
        If Codec Is Nothing Then Codec = DirectCast(ObjectHelp.GetClone(s.Codecs(0)), Encoder)

        ' The first track starts with the first profile that encodes (MP3 CBR 160 in the default
        ' list), the second with the first profile, "Disabled".
        If Audio0 Is Nothing Then
            For Each i As AudioSettings In s.AudioProfiles
                If i.Bitrate > 0 Then
                    Audio0 = i.Clone
                    Exit For
                End If
            Next
        End If

        If Audio1 Is Nothing Then Audio1 = DirectCast(s.AudioProfiles(0), AudioSettings).Clone
        If Audiostreams Is Nothing Then Audiostreams = New ObjectList(New Audiostream(Res("Disabled"), ""))
        If AVS Is Nothing Then AVS = g.GetDefaultAviSynthScript()
        If AVSCredits Is Nothing Then AVSCredits = g.GetDefaultAviSynthScript()
        If DVD2AVICommandlineDefinition Is Nothing Then DVD2AVICommandlineDefinition = CommandlineDefinition.GetDVD2AVIDefinition()
        If DGIndexCommandlineDefinition Is Nothing Then DGIndexCommandlineDefinition = CommandlineDefinition.GetDGIndexDefinition()
    End Sub

    ''' <summary>
    ''' Returns only 0 (equal) or 1 (different), so it works as an equality test. Every field is
    ''' compared by value, lists, tables and nested objects such as the codec's pass settings
    ''' included.
    ''' </summary>
    Public Function CompareTo(ByVal other As DVXProject) As Integer
        For Each i As FieldInfo In GetType(DVXProject).GetFields()
            If Differs(i.GetValue(Me), i.GetValue(other)) Then Return 1
        Next

        Return 0
    End Function

    Private Shared Function Differs(ByVal a As Object, ByVal b As Object) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return a IsNot b
        If a.GetType IsNot b.GetType Then Return True
        If a.GetType.IsValueType OrElse TypeOf a Is String Then Return Not a.Equals(b)

        If TypeOf a Is IDictionary Then
            Dim x = DirectCast(a, IDictionary), y = DirectCast(b, IDictionary)
            If x.Count <> y.Count Then Return True

            For Each key In x.Keys
                If Not y.Contains(key) OrElse Differs(x(key), y(key)) Then Return True
            Next

            Return False
        End If

        If TypeOf a Is IList Then
            Dim x = DirectCast(a, IList), y = DirectCast(b, IList)
            If x.Count <> y.Count Then Return True

            For n = 0 To x.Count - 1
                If Differs(x(n), y(n)) Then Return True
            Next

            Return False
        End If

        ' Any other object, e.g. AudioSettings, Encoder, LanguageItem or Subtitle, by its public
        ' fields.
        For Each i As FieldInfo In a.GetType.GetFields(BindingFlags.Instance Or BindingFlags.Public)
            If Differs(i.GetValue(a), i.GetValue(b)) Then Return True
        Next

        Return False
    End Function
End Class
