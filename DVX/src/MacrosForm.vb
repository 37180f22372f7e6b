''' <summary>
''' Macro picker: lists g.Macros as %name% and inserts the chosen one at the caret of the target,
''' a TextBox or the AviSynth editor. Shown modal it closes after inserting; shown modeless it
''' stays open for more.
''' </summary>
Public Class MacrosForm
    Inherits Form

    Friend WithEvents lbMacros As ListBox
    Friend WithEvents bInsert As Button
    Private Target As Control

    Public Sub New(ByVal target As Control)
        MyBase.New()
        Me.Target = target

        lbMacros = New ListBox
        lbMacros.Dock = DockStyle.Fill
        lbMacros.IntegralHeight = False
        For Each i In g.Macros
            lbMacros.Items.Add("%" & i & "%")
        Next
        bInsert = New Button
        bInsert.Dock = DockStyle.Bottom
        bInsert.Text = Res("Insert")
        Controls.Add(lbMacros)
        Controls.Add(bInsert)

        AcceptButton = bInsert
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ShowInTaskbar = False
        ClientSize = New Size(220, 420)
        Text = Res("Macros")
        ' Opens at the mouse, next to the button that called it, unless the caller places it.
        StartPosition = FormStartPosition.Manual
        Location = Cursor.Position
    End Sub

    Private Sub bInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bInsert.Click, lbMacros.DoubleClick
        If lbMacros.SelectedItem Is Nothing Then Return

        Dim macro As String = CStr(lbMacros.SelectedItem)

        If TypeOf Target Is ExtendedSharpDevelopTextEditor Then
            ' The editor's Paste also writes the changed script into the project.
            DirectCast(Target.FindForm, AviSynthEditor).Paste(macro)
        Else
            DirectCast(Target, TextBoxBase).SelectedText = macro
        End If

        If Modal Then Close()
    End Sub
End Class
