Imports VBLib

Public Class SetupForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The languages DVX offers: the names of the text files in its Languages folder.
    ''' </summary>
    Shared Function GetLanguages() As StringList
        Dim ret As New StringList

        For Each i In DirectoryHelp.GetFilePaths(CommonDirs.Startup + "Languages")
            If Filepath.GetExt(i) = ".txt" Then
                ' Files whose path contains "Last modified" are never offered as a language.
                If Not StringHelp.Contains(i, "Last modified") Then
                    ret.Add(Filepath.GetName(i))
                End If
            End If
        Next

        Return ret
    End Function

    Private Sub SetupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbLanguage.Items.AddRange(GetLanguages.ToArray)
        ' English is preselected on every load, whatever language was set before.
        g.Language = "English"
        cbLanguage.Text = g.Language
    End Sub

    Private Sub bnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnOK.Click
        g.Language = cbLanguage.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
