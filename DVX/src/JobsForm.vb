Imports System.IO

''' <summary>
''' The jobs list (Action > Jobs): project files in Paths.JobsDir, listed in s.Jobs in the order
''' they are encoded. Leaving it with Run hands the list to MainForm.RunJobs.
''' </summary>
Public Class JobsForm
    Inherits System.Windows.Forms.Form

    Friend lbJobs As New ListBox
    Friend WithEvents bAdd, bRemove, bUp, bDown As Button
    Friend bRun, bClose As Button

    Sub New()
        Text = Res("Jobs")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(456, 216)

        lbJobs.SetBounds(8, 8, 344, 200)
        Controls.Add(lbJobs)
        bAdd = AddButton("Add", 0)
        bRemove = AddButton("Remove", 1)
        bUp = AddButton("Up", 2)
        bDown = AddButton("Down", 3)
        bRun = AddButton("Run", 5)
        bClose = AddButton("Close", 6)
        ' Run and Close end the dialog through their DialogResult and need no Click handlers;
        ' CancelButton also maps Escape to Close.
        bRun.DialogResult = DialogResult.OK
        bClose.DialogResult = DialogResult.Cancel
        CancelButton = bClose

        ShowJobs()
    End Sub

    Private Function AddButton(ByVal text As String, ByVal row As Integer) As Button
        Dim b As New Button
        b.Text = Res(text)
        ' Buttons stack 29 pixels apart from y = 8, so Run in row 5 sits at 8 + 5 * 29 = 153; row
        ' 4 is skipped, which leaves a gap under the reorder buttons.
        b.SetBounds(360, 8 + row * 29, 88, 24)
        Controls.Add(b)
        Return b
    End Function

    Private Sub ShowJobs()
        ' One item per s.Jobs entry in the same order, so SelectedIndex indexes s.Jobs directly.
        lbJobs.Items.Clear()

        For Each i As String In s.Jobs
            lbJobs.Items.Add(Filepath.GetName(i))
        Next
    End Sub

    ''' <summary>
    ''' The current project is saved as a new file in the jobs folder, named after the target.
    ''' </summary>
    Sub bAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bAdd.Click
        Dim path As String = Paths.JobsDir & p.Name & ".dvx"
        Dim n As Integer = 1

        ' When the plain name exists, numbering starts at 2, e.g. "Movie 2.dvx", then "Movie
        ' 3.dvx", so an existing job file is not overwritten.
        While File.Exists(path)
            n += 1
            path = Paths.JobsDir & p.Name & " " & n & ".dvx"
        End While

        FieldSerialization.Serialize(p, path)
        s.Jobs.Add(path)
        ShowJobs()
        lbJobs.SelectedIndex = s.Jobs.Count - 1
    End Sub

    Sub bRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bRemove.Click
        Dim i As Integer = lbJobs.SelectedIndex
        If i < 0 Then Exit Sub

        ' The project file is deleted along with its list entry.
        FileHelp.Delete(CStr(s.Jobs(i)))
        s.Jobs.RemoveAt(i)
        ShowJobs()
        ' Keeps the same position, or the new last item; once the list is empty this gives -1,
        ' which clears the selection.
        lbJobs.SelectedIndex = Math.Min(i, s.Jobs.Count - 1)
    End Sub

    Sub bUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bUp.Click
        Move(-1)
    End Sub

    Sub bDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bDown.Click
        Move(1)
    End Sub

    Private Sub Move(ByVal offset As Integer)
        Dim i As Integer = lbJobs.SelectedIndex
        ' Moves past either end are ignored, e.g. Up on the first job.
        If i < 0 OrElse i + offset < 0 OrElse i + offset >= s.Jobs.Count Then Exit Sub

        Dim job As Object = s.Jobs(i)
        ' With an offset of ±1, removing and reinserting swaps the job with its neighbour.
        s.Jobs.RemoveAt(i)
        s.Jobs.Insert(i + offset, job)
        ShowJobs()
        lbJobs.SelectedIndex = i + offset
    End Sub
End Class
