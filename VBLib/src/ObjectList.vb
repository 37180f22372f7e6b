''' <summary>
''' Two list types with bulk helpers. StringList extends StringCollection with adding or replacing
''' contents from arrays or any ICollection, joining and sorting. It also keeps a most-recent-used
''' list capped at nine entries. ObjectList extends ArrayList in the same way and builds numeric
''' ranges. Both are Serializable, so they can be stored with a binary formatter.
''' </summary>
<Serializable()> Public Class StringList
    Inherits System.Collections.Specialized.StringCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal ic As ICollection)
        Add(ic)
    End Sub

    Public Sub New(ByVal ParamArray params() As String)
        AddRange(params)
    End Sub

    Public Overloads Sub Add(ByVal ic As ICollection)
        ' AddRange only takes a string array, so the collection is copied into one first; its
        ' items must be strings, and an empty collection gives a zero-length array.
        Dim stringArray(ic.Count - 1) As String
        ic.CopyTo(stringArray, 0)
        AddRange(stringArray)
    End Sub

    Public Overloads Sub Add(ByVal items As String())
        AddRange(items)
    End Sub

    Public Overloads Sub SetRange(ByVal ic As ICollection)
        Clear()
        Add(ic)
    End Sub

    Public Overloads Sub SetRange(ByVal items As String())
        Clear()
        Add(items)
    End Sub

    Public Function Join(ByVal delimiter As String) As String
        Return StringHelp.Join(ToArray, delimiter)
    End Function

    ''' <summary>
    ''' Each value is wrapped in double quotes: a and b joined with "," give "a","b".
    ''' </summary>
    Public Function JoinQuotes(ByVal seperator As String) As String
        Dim s As String = ""
        For Each value As String In Me
            If s <> "" Then s = s & seperator
            s = s & """" & value & """"
        Next
        Return s
    End Function

    Public Function ToArray() As String()
        Dim stringArray(Count - 1) As String
        CopyTo(stringArray, 0)
        Return stringArray
    End Function

    ''' <summary>
    ''' An empty value is ignored. Otherwise the value moves to the front, dropping an earlier copy,
    ''' and entries are cut from the end until nine remain; adding a new value to a full list of
    ''' nine drops the last one.
    ''' </summary>
    Public Sub UpdateMostRecent(ByVal value As String)
        If value = "" Then Exit Sub
        Remove(value)
        Insert(0, value)
        Do While Count > 9
            RemoveAt(Count - 1)
        Loop
    End Sub

    ''' <summary>
    ''' Array.Sort uses the default string comparer, and SetRange then replaces the contents with
    ''' the sorted copy.
    ''' </summary>
    Public Overloads Sub Sort()
        Dim sortedArray(Count - 1) As String
        CopyTo(sortedArray, 0)
        Array.Sort(sortedArray)
        SetRange(sortedArray)
    End Sub

End Class

<Serializable()> Public Class ObjectList
    Inherits ArrayList

    ''' <summary>
    ''' With no arguments Params is empty, giving the empty list the range builders start from.
    ''' </summary>
    Public Sub New(ByVal ParamArray Params As Object())
        MyBase.AddRange(Params)
    End Sub
    Public Sub New(ByVal Ic As ICollection)
        Me.Add(Ic)
    End Sub

    Public Overloads Sub Add(ByVal Ic As ICollection)
        Dim ObjectArray(Ic.Count - 1) As Object
        Ic.CopyTo(ObjectArray, 0)
        MyBase.AddRange(ObjectArray)
    End Sub

    Public Overloads Sub SetRange(ByVal Ic As ICollection)
        Clear()
        Add(Ic)
    End Sub

    ''' <summary>
    ''' The end is included when a step lands on it: 1 to 10 by 3 gives 1, 4, 7, 10. stepValue must
    ''' be positive for the loop to end.
    ''' </summary>
    Public Shared Function GetIntegerList(ByVal startValue As Integer, ByVal endValue As Integer, ByVal stepValue As Integer) As ObjectList
        Dim list As ObjectList = New ObjectList()
        Dim i As Integer = startValue
        Do While i <= endValue
            list.Add(i)
            i += stepValue
        Loop
        Return list
    End Function

    Public Shared Function GetSingleList(ByVal startValue As Single, ByVal endValue As Single, ByVal stepValue As Single, ByVal roundDigits As Integer) As ObjectList
        Dim list As ObjectList = New ObjectList()
        Dim i As Single = startValue
        Do While i <= endValue
            list.Add(i)
            i += stepValue
            ' Rounding after each step keeps binary float error from building up, so 0 to 1 by 0.1
            ' with one digit reaches exactly 1 and yields 11 values.
            i = Convert.ToSingle(System.Math.Round(i, roundDigits))
        Loop
        Return list
    End Function

End Class
