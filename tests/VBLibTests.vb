Imports System.Runtime.Serialization

Public Class VBLibTests

    ''' <summary>
    ''' Sample and SampleNewer differ only in Count's Version, 2 against 3.
    ''' </summary>
    <Serializable()> Public Class Sample
        Implements IFieldSerializationObject

        <Version("1")> Public Name As String
        <Version("2")> Public Count As Integer
        <Version("1")> Public Items As StringList

        ''' <summary>
        ''' Items is filled only when it is Nothing, so a list read from the file is kept.
        ''' </summary>
        Public Sub Init() Implements IFieldSerializationObject.Init
            If Items Is Nothing Then Items = New StringList("default")
        End Sub
    End Class

    <Serializable()> Public Class SampleNewer
        Implements IFieldSerializationObject

        <Version("1")> Public Name As String
        <Version("3")> Public Count As Integer
        <Version("1")> Public Items As StringList

        Public Sub Init() Implements IFieldSerializationObject.Init
            If Items Is Nothing Then Items = New StringList("default")
        End Sub
    End Class

    <Fact()> Public Sub FieldSerializationKeepsFieldsOfTheSameVersionOnly()
        ' GetTempFileName creates an empty file, which Finally deletes however the test ends.
        Dim path As String = IO.Path.GetTempFileName
        Try
            Dim o As New Sample
            o.Name = "movie"
            o.Count = 7
            o.Items = New StringList("a", "b")
            FieldSerialization.Serialize(o, path)

            Dim same As Sample = CType(FieldSerialization.Deserialize(GetType(Sample), path), Sample)
            Assert.Equal("movie", same.Name)
            Assert.Equal(7, same.Count)
            ' Both items "a" and "b" come back.
            Assert.Equal(2, same.Items.Count)

            ' A field whose version changed is dropped and keeps its default.
            Dim newer As SampleNewer = CType(FieldSerialization.Deserialize(GetType(SampleNewer), path), SampleNewer)
            ' Name has Version 1 in both classes, so it is kept.
            Assert.Equal("movie", newer.Name)
            ' Count changed from Version 2 to 3, so it stays at Integer's default of 0.
            Assert.Equal(0, newer.Count)

            ' A field left Nothing is saved too, and read back as Nothing.
            o.Name = Nothing
            FieldSerialization.Serialize(o, path)
            Assert.Null(CType(FieldSerialization.Deserialize(GetType(Sample), path), Sample).Name)
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact()> Public Sub FieldSerializationOfAMissingFileGivesTheDefaultsOfInit()
        ' With no file to read, the object carries only what Init sets, here Items holding
        ' "default".
        Dim o As Sample = CType(FieldSerialization.Deserialize(GetType(Sample), "/nonexistent/x.dat"), Sample)
        Assert.Equal("default", o.Items(0))
    End Sub

    <Fact()> Public Sub StringHelpSplitsAndCuts()
        ' Both vbCrLf and Environment.NewLine are treated as line breaks.
        Assert.Equal(New String() {"a", "b", "c"}, StringHelp.SplitLines("a" & vbCrLf & "b" & Environment.NewLine & "c"))
        Assert.Equal("key", StringHelp.GetLeft("key = value", " = "))
        ' With no separator in the text, GetLeft returns an empty string.
        Assert.Equal("", StringHelp.GetLeft("key value", " = "))
        ' The cut is made at the last ".", so "a.b.c" gives "c".
        Assert.Equal("c", StringHelp.GetRightLast("a.b.c", "."))
        ' Only one leading "x" is removed, so "xxab" gives "xab".
        Assert.Equal("xab", StringHelp.TrimStart("xxab", "x"))
        ' Letters after the first are lowered, so "CTRL" gives "Ctrl".
        Assert.Equal("Ctrl", StringHelp.ToTitleCase("CTRL"))
        Assert.Equal("a b", StringHelp.Join(New Object() {"a", "b"}, " "))
    End Sub

    <Fact()> Public Sub FilepathOfABareNameHasNoFolder()
        ' The extension is dropped, and a bare name has no folder to keep.
        Assert.Equal("movie", Filepath.GetDirAndName("movie.avi"))
        Assert.Equal("", VBLib.Filepath.GetDir("movie.avi"))
    End Sub

    <Fact()> Public Sub ObjectHelpMakesADeepCopy()
        Dim o As New Sample
        o.Items = New StringList("a")
        ' Adding to the clone's list leaves the original's count at 1, so the list itself was
        ' copied.
        Dim c As Sample = CType(ObjectHelp.GetClone(o), Sample)
        c.Items.Add("b")
        Assert.Equal(1, o.Items.Count)
    End Sub

End Class
