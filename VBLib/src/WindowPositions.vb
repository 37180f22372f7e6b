''' <summary>
''' Remembers form placement between sessions in three hashtables keyed by form name and type. Save
''' and Restore take Mode flags that can be combined and call the matching private helpers. Position
''' and size are saved only while the form is Normal, so maximized or minimized bounds are never
''' stored, while the window state is saved whatever it is. Size and ClientSize share one table, so
''' restore with the same flag used to save. Being Serializable, an instance can be stored and
''' reloaded.
''' </summary>
<Serializable()> Public Class WindowPositions

    Private Sizes As New Hashtable
    Private Positions As New Hashtable
    Private WindowStates As New Hashtable

    ''' <summary>
    ''' Values are distinct bits, so Position Or Size is 5, and each test in Save or Restore picks
    ''' out one bit.
    ''' </summary>
    Enum Mode
        Position = 1
        WindowState = 2
        Size = 4
        ClientSize = 8
    End Enum

    Public Sub New()
    End Sub

    Public Sub Save(ByVal f As Windows.Forms.Form, ByVal m As Mode)
        If (m And Mode.Position) = Mode.Position Then
            SavePosition(f)
        End If
        If (m And Mode.Size) = Mode.Size Then
            SaveSize(f)
        End If
        If (m And Mode.ClientSize) = Mode.ClientSize Then
            SaveClientSize(f)
        End If
        If (m And Mode.WindowState) = Mode.WindowState Then
            SaveWindowState(f)
        End If
    End Sub

    Private Sub SavePosition(ByVal f As Windows.Forms.Form)
        If f.WindowState = FormWindowState.Normal Then
            Positions(GetKey(f)) = New Point(f.Left, f.Top)
        End If
    End Sub

    Private Sub SaveSize(ByVal f As Windows.Forms.Form)
        If f.WindowState = FormWindowState.Normal Then
            Sizes(GetKey(f)) = f.Size
        End If
    End Sub

    Private Sub SaveClientSize(ByVal f As Windows.Forms.Form)
        If f.WindowState = FormWindowState.Normal Then
            Sizes(GetKey(f)) = f.ClientSize
        End If
    End Sub

    Private Sub SaveWindowState(ByVal f As Windows.Forms.Form)
        WindowStates(GetKey(f)) = f.WindowState
    End Sub

    Private Sub RestorePosition(ByVal f As Windows.Forms.Form)
        ' A form with no saved entry, as on first run, is left unchanged.
        If Positions.ContainsKey(GetKey(f)) Then
            Dim p As Point = CType(Positions(GetKey(f)), Point)
            f.Left = p.X
            f.Top = p.Y
        End If
    End Sub

    Private Sub RestoreSize(ByVal f As Windows.Forms.Form)
        If Sizes.ContainsKey(GetKey(f)) Then
            f.Size = CType(Sizes(GetKey(f)), Size)
        End If
    End Sub

    Private Sub RestoreClientSize(ByVal f As Windows.Forms.Form)
        If Sizes.ContainsKey(GetKey(f)) Then
            f.ClientSize = CType(Sizes(GetKey(f)), Size)
        End If
    End Sub

    Private Sub RestoreWindowState(ByVal f As Windows.Forms.Form)
        If WindowStates.ContainsKey(GetKey(f)) Then
            f.WindowState = CType(WindowStates(GetKey(f)), FormWindowState)
        End If
    End Sub

    Public Sub Restore(ByVal f As Windows.Forms.Form, ByVal m As Mode)
        If (m And Mode.Position) = Mode.Position Then
            RestorePosition(f)
        End If
        If (m And Mode.Size) = Mode.Size Then
            RestoreSize(f)
        End If
        If (m And Mode.ClientSize) = Mode.ClientSize Then
            RestoreClientSize(f)
        End If
        ' Window state is applied last, after the normal bounds are set.
        If (m And Mode.WindowState) = Mode.WindowState Then
            RestoreWindowState(f)
        End If
    End Sub

    ''' <summary>
    ''' "MainForm" of type "App.MainForm" gives "MainFormApp.MainForm"; two instances with the same
    ''' name and type share one entry.
    ''' </summary>
    Private Function GetKey(ByVal f As Windows.Forms.Form) As String
        Return (f.Name & f.GetType.FullName)
    End Function

End Class
