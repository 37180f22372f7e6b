' A support dialog in which each heading, converted by Res, maps in Documents to a document text,
' also converted by Res. The headings fill cb. Choosing one shows its text in rtb and the heading
' in gl, and a clicked link in that text is passed to ProcessHelp.Start.
Imports VBLib

Public Class SupportForm

  Public Documents As New Hashtable

  Public Sub New()
    InitializeComponent()

    ' Translate
    ControlTranslationProvider.Translate()

    ' URLs
    Documents(Res("Visit the DVX support forum")) = Res("ResSupportForum")
    Documents(Res("Support DVX by donating money")) = Res("ResSupportDonate")
    Documents(Res("Support DVX by translating the application")) = Res("ResSupportTranslate")

    ' Fill Combobox
    Dim str As String
    ' The headings come from Hashtable keys, so their order in cb need not match insertion order.
    For Each str In Documents.Keys
      cb.Items.Add(str)
    Next

  End Sub

  Private Sub cb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb.SelectedIndexChanged
    rtb.Text = CType(Documents(cb.Text), String)
    gl.Text = cb.Text
  End Sub

  Private Sub bClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bClose.Click
    Me.Close()
  End Sub

  Private Sub rtb_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtb.LinkClicked
    ProcessHelp.Start(e.LinkText)
  End Sub

End Class
