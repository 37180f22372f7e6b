''' <summary>
''' Marks a field with the version string FieldSerialization compares when loading saved values.
''' </summary>
Public Class VersionAttribute
    Inherits Attribute

    Public Version As String

    Public Sub New(ByVal version As String)
        Me.Version = version
    End Sub
End Class
