Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class ObjectHelp

    ''' <summary>
    ''' Deep copy of a serializable object through a BinaryFormatter round trip.
    ''' </summary>
    Public Shared Function GetClone(ByVal o As Object) As Object
        Dim ms As New MemoryStream
        Dim bf As New BinaryFormatter
        bf.Serialize(ms, o)
        ms.Position = 0
        Return bf.Deserialize(ms)
    End Function

End Class
