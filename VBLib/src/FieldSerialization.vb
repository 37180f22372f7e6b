Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


''' <summary>
''' Saves an object's public fields to a file and loads them back into a new instance. Serialize
''' wraps each field in a FieldContainer holding its name, its VersionAttribute version and its
''' value. It binary-serializes non-primitive values to bytes first, then writes the whole list with
''' BinaryFormatter. Deserialize builds the type with its parameterless constructor and copies each
''' saved value into the field with the same name and version. It then calls Init, which requires
''' the type to implement IFieldSerializationObject.
''' </summary>
Public Class FieldSerialization

    ''' <summary>
    ''' Serializable so the list of containers can go through BinaryFormatter; Value holds a
    ''' primitive as is, a byte array, or Nothing.
    ''' </summary>
    <Serializable()> Public Class FieldContainer
        Public Value As Object
        Public Name As String
        Public Version As String
    End Class

    Public Shared Sub Serialize(ByVal o As Object, ByVal path As String)

        Dim lst As New ArrayList
        For Each row As FieldInfo In o.GetType.GetFields()
            Dim fc As New FieldContainer
            fc.Name = row.Name
            ' Strings are not primitive, so they are stored as bytes like other objects; a field
            ' holding Nothing leaves Value empty.
            If row.FieldType.IsPrimitive Then
                fc.Value = row.GetValue(o)
            Else
                Dim fieldValue As Object = row.GetValue(o)
                If fieldValue IsNot Nothing Then fc.Value = GetObjectData(fieldValue)
            End If
            ' Each public field needs a VersionAttribute as its first attribute, or this line
            ' throws.
            fc.Version = CType(row.GetCustomAttributes(False)(0), VersionAttribute).Version
            lst.Add(fc)
        Next
        Dim FS As New FileStream(path, FileMode.Create)
        Dim BF As New BinaryFormatter
        BF.Serialize(FS, lst)
        FS.Close()

    End Sub

    Public Shared Function Deserialize(ByVal t As Type, ByVal path As String) As Object
        Dim FS As FileStream = Nothing
        Dim Ret As Object = Activator.CreateInstance(t)
        Try
            FS = New FileStream(path, FileMode.Open)
            Dim BF As New BinaryFormatter
            Dim lst As ArrayList = CType(BF.Deserialize(FS), ArrayList)

            For Each row As FieldContainer In lst
                For Each fi As FieldInfo In t.GetFields()
                    ' A field whose version changed since saving does not match, so it keeps the
                    ' value its constructor gave it.
                    If row.Name = fi.Name AndAlso row.Version = CType(fi.GetCustomAttributes(False)(0), VersionAttribute).Version Then
                        Try
                            If fi.FieldType.IsPrimitive Then
                                fi.SetValue(Ret, row.Value)
                            Else
                                fi.SetValue(Ret, GetObjectInstance(CType(row.Value, Byte())))
                            End If
                        Catch
                        End Try
                    End If
                Next
            Next
        Catch
        Finally
            If FS IsNot Nothing Then FS.Close()
        End Try
        ' Runs even when the file is missing or unreadable, because the outer Catch swallows those
        ' errors, so Init sees either loaded or default values.
        DirectCast(Ret, IFieldSerializationObject).Init()
        Return Ret
    End Function

    Private Shared Function GetObjectInstance(ByVal ba As Byte()) As Object
        Dim mStream As New MemoryStream(ba)
        Dim bFormatter As New BinaryFormatter
        Dim o As Object = bFormatter.Deserialize(mStream)
        mStream.Close()
        Return o
    End Function

    ''' <summary>
    ''' Throws if the value's type is not serializable, and Serialize does not catch that error.
    ''' </summary>
    Private Shared Function GetObjectData(ByVal o As Object) As Byte()
        Dim mStream As New MemoryStream
        Dim bFormatter As New BinaryFormatter
        bFormatter.Serialize(mStream, o)
        Dim ba() As Byte = mStream.ToArray()
        mStream.Close()
        Return ba
    End Function

End Class
