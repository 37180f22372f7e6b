Public Class EncodeConfirmForm

    Public Sub New(ByVal confirmButton As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ControlTranslationProvider1.Translate()
        bConfirm.Text = confirmButton
    End Sub

    Private Sub bCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub bConfirm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bConfirm.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
