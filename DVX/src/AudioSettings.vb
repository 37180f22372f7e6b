' Holds one audio encoding profile: a display name, a switch string (BS), a VD string, batch text,
' bitrate, skew, language and file paths. GetNew derives a fresh profile from a clone and resets
' its per-stream parts. SetAudiostream and SelectAudiostream keep a " -substream" switch in BS in
' step with a combobox of Audiostream items. GetMatchingProfile finds an equivalent profile by
' comparing normalized strings. Serialization and CompareTo reflect over the public fields, so a
' new public field is picked up by both without further code.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports VBLib.ObjectHelp
Imports System.Text.RegularExpressions
Imports System.Drawing.Design

<Serializable()> _
Public Class AudioSettings
    Implements ISerializable, IComparable

    Sub New()
    End Sub

    ''' <summary>
    ''' Only this constructor sets Language; the parameterless one leaves it Nothing.
    ''' </summary>
    Sub New(ByVal name As String, ByVal bs As String, ByVal vd As String, ByVal bitrate As Double)
        Me.Name = name
        Me.BS = bs
        Me.VD = vd
        Me.Bitrate = bitrate
        Language = LanguageItem.FromID2("en")
    End Sub

    Public Name As String = ""
    Public File As String = ""
    Public VD As String = ""
    Public BS As String = ""
    Public Subtitle As String = ""
    Public Skew As Integer
    Public Language As LanguageItem
    Public Bitrate As Double
    Public Batch As String = ""

    Public Sub ClearSubStream()
        ' Regex.Replace removes every match, e.g. "x -substream 0x81 y" becomes "x y".
        If Regex.Match(BS, " -substream 0x\w\w").Success Then
            BS = Regex.Replace(BS, " -substream 0x\w\w", "")
        End If
    End Sub

    ''' <summary>
    ''' The clone drops the substream switch, moves VD from stream[1] to stream[0], and clears skew,
    ''' file and subtitle, so nothing tied to the source's stream carries over.
    ''' </summary>
    Function GetNew(ByVal name As String) As AudioSettings
        Dim ret = Clone()
        ret.ClearSubStream()
        ret.VD = Replace(ret.VD, "stream[1]", "stream[0]")
        ret.Name = name
        ret.Skew = 0
        ret.File = ""
        ret.Subtitle = ""
        Return ret
    End Function

    Function Clone() As AudioSettings
        Return DirectCast(GetClone(Me), AudioSettings)
    End Function

    Sub SetAudiostream(ByVal stream As Audiostream)
        ' Clearing first keeps BS to at most one substream switch; if the guard below fails, BS is
        ' left with none.
        ClearSubStream()

        If StringHelp.Contains(BS, " -core(") AndAlso stream.Value <> "" Then
            Dim coreSw = StringHelp.GetLeft(BS, ")")
            BS = BS.Replace(coreSw, coreSw + "-substream " + stream.Value + " ")
        End If
    End Sub

    ''' <summary>
    ''' Picks the item whose Value equals the -substream argument parsed from BS, else the first
    ''' item, so the combobox must not be empty.
    ''' </summary>
    Sub SelectAudiostream(ByVal cb As ComboBox)
        Dim cmdl As New CommandlineBuilderOld(BS)

        For Each astream As Audiostream In cb.Items
            If astream.Value = cmdl.GetArg("-substream ", "core") Then
                cb.SelectedItem = astream
                Exit Sub
            End If
        Next

        cb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Bitrate only counts when the candidate's is positive, so a candidate with bitrate 0 matches
    ''' any bitrate. The first match wins, Nothing means no match, and every item must be an
    ''' AudioSettings or the loop's cast fails.
    ''' </summary>
    Function GetMatchingProfile(ByVal il As IList) As AudioSettings
        For Each i As AudioSettings In il
            If i.Bitrate > 0 Then
                If FormatToCompare(i.BS) = FormatToCompare(BS) AndAlso FormatToCompare(i.Batch) = FormatToCompare(Batch) AndAlso FormatToCompare(i.VD) = FormatToCompare(VD) AndAlso i.Bitrate = Bitrate Then
                    Return i
                End If
            Else
                If FormatToCompare(i.BS) = FormatToCompare(BS) AndAlso FormatToCompare(i.Batch) = FormatToCompare(Batch) AndAlso FormatToCompare(i.VD) = FormatToCompare(VD) Then
                    Return i
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Strips SetInterleave up to its first semicolon, single-digit stream indexes and the
    ''' substream switch, so profiles that differ only in those parts compare equal.
    ''' </summary>
    Private Function FormatToCompare(ByVal value As String) As String
        If Regex.Match(value, "SetInterleave.+?;").Success Then
            value = Regex.Replace(value, "SetInterleave.+?;", "")
        End If

        If Regex.Match(value, "stream\[\d\]").Success Then
            value = Regex.Replace(value, "stream\[\d\]", "")
        End If

        If Regex.Match(value, " -substream 0x\w\w").Success Then
            value = Regex.Replace(value, " -substream 0x\w\w", "")
        End If

        Return StringHelp.FixBreak(value)
    End Function

    Overrides Function ToString() As String
        Return OOP.g.SolveTranslateMacro(Name)
    End Function

    ''' <summary>
    ''' A field missing from the stream throws, is skipped, and keeps its initializer default.
    ''' </summary>
    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        For Each i As FieldInfo In Me.GetType().GetFields()
            Try
                i.SetValue(Me, info.GetValue(i.Name, i.FieldType))
            Catch
            End Try
        Next
    End Sub

    Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        For Each i As FieldInfo In Me.GetType().GetFields()
            Try
                info.AddValue(i.Name, i.GetValue(Me))
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns 1 on the first comparable field pair that differs and 0 otherwise, never a negative
    ''' value, so it tests equality rather than order; pairs with a Nothing side are ignored.
    ''' </summary>
    Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        For Each i As FieldInfo In Me.GetType().GetFields()
            If GetType(IComparable).IsAssignableFrom(i.FieldType) Then
                Dim a = i.GetValue(Me)
                Dim b = i.GetValue(obj)

                If Not a Is Nothing AndAlso Not b Is Nothing Then
                    If DirectCast(a, IComparable).CompareTo(b) <> 0 Then
                        Return 1
                    End If
                End If
            End If
        Next

        Return 0
    End Function
End Class
