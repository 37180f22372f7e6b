''' <summary>
''' Modal dialog that asks the user for one line of text: a shared Show function creates the form,
''' fills its prompt, starting text and caption, shows it modally and returns the typed text. OK is
''' enabled only while the box holds text.
''' </summary>
Public Class InputBox
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ControlTranslationProvider1.Translate()
        
    End Sub

    Private Sub tbInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInput.TextChanged
        ' Show sets the starting text before display, which raises this event, so a non-empty
        ' default enables OK at once.
        bOK.Enabled = (tbInput.Text <> "")
    End Sub

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        tbInput.Text = ""
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Shared Function Show(ByVal prompt As String, ByVal inputText As String, ByVal title As String) As String
        Using input As New InputBox

            input.lbPrompt.Text = prompt
            input.tbInput.Text = inputText
            input.Text = title

            ' Any result other than OK, such as closing the window, returns an empty string.
            If input.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Return ""
            End If

            Return input.tbInput.Text
        End Using
    End Function

    Shared Function Show(ByVal prompt As String, ByVal title As String) As String
        ' With empty starting text, OK stays disabled until the user types.
        Return Show(prompt, "", title)
    End Function

End Class
