' Shows a list of search results and, for the selected entry, its English text and its
' translation, both looked up in the Trans tables by the selected item. Picking an entry enables
' OK; the OK button, a double-click or Enter on the list set DialogResult to OK, and Cancel sets
' Cancel.
Imports VBLib.OOP

Public Class TranslationSearchResults

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ControlTranslationProvider1.Translate()
    End Sub 'New

    Private Sub bOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub bCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.SelectedIndexChanged
        ' With no selection (index -1), OK is disabled and the two labels keep their last text.
        bOK.Enabled = lb.SelectedIndex > -1
        If lb.SelectedIndex > -1 Then
            lEnglish.Text = Trans.EnglishTable.GetValue(lb.SelectedItem)
            lTranslation.Text = Trans.TranslationTable.GetValue(lb.SelectedItem)
        End If
    End Sub

    Private Sub lb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.DoubleClick
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lb.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
