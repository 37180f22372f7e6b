''' <summary>
''' Modal multi-line text editor shown by StringEditor.
''' </summary>
Public Class StringEditorForm
    Inherits Form

    Public WithEvents tb As TextBox
    Public WithEvents bOK As Button
    Public WithEvents bCancel As Button

    Public Sub New()
        tb = New TextBox
        bOK = New Button
        bCancel = New Button

        ' Multiline with AcceptsReturn lets Enter put a line break into the text instead of
        ' pressing a button, and with WordWrap off, long lines scroll sideways.
        tb.Multiline = True
        tb.AcceptsReturn = True
        tb.ScrollBars = ScrollBars.Both
        tb.WordWrap = False
        tb.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' The margin is 8 pixels all round: 8 + 376 + 8 = 392, the client width, and 8 + 216 + 8 =
        ' 232, the buttons' top; 232 + 24 + 8 = 264, the client height.
        tb.SetBounds(8, 8, 376, 216)

        bOK.Text = "OK"
        ' A button with a DialogResult closes the modal form with that result when clicked, with
        ' no handler needed.
        bOK.DialogResult = DialogResult.OK
        bOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        bOK.SetBounds(224, 232, 76, 24)

        bCancel.Text = "Cancel"
        bCancel.DialogResult = DialogResult.Cancel
        bCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        bCancel.SetBounds(308, 232, 76, 24)

        ClientSize = New Size(392, 264)
        Controls.AddRange(New Control() {tb, bOK, bCancel})
        ' With no AcceptButton, Enter stays in the text box, while Escape still closes the form
        ' through bCancel.
        AcceptButton = Nothing
        CancelButton = bCancel
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        Text = "String Editor"
    End Sub

End Class
