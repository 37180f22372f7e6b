''' <summary>
''' A candidate horizontal crop for Global.SmartCrop with its aspect error. Sorting puts the
''' smallest error first.
''' </summary>
Public Class CropTest
    Implements IComparable

    Public AE As Double
    Public Left As Integer
    Public Right As Integer

    Sub New(ByVal ae As Double, ByVal left As Integer, ByVal right As Integer)
        Me.AE = ae
        Me.Left = left
        Me.Right = right
    End Sub

    Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return AE.CompareTo(DirectCast(obj, CropTest).AE)
    End Function
End Class
