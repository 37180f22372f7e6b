Imports System.IO

''' <summary>
''' Supplies the platform separator to the path helpers; AppendSeparator adds it once, so "C:\tmp"
''' and "C:\tmp\" both give "C:\tmp\", and blank input gives "".
''' </summary>
Public Class PathBase

    Public Shared ReadOnly Property Separator() As Char
        Get
            Return Path.DirectorySeparatorChar
        End Get
    End Property

    Public Shared Function AppendSeparator(ByVal path As String) As String
        If path = "" OrElse path Is Nothing Then Return ""
        If path.EndsWith(PathBase.Separator.ToString) Then Return path
        Return path & PathBase.Separator.ToString
    End Function

End Class
