' A string editor dialog whose title and button captions are set through Res after base
' construction.
Imports VBLib

Public Class LocalizedStringEditorForm
  Inherits StringEditorForm

  Public Sub New()
    MyBase.New()
    Me.Text = Res("String Editor")
    bCancel.Text = Res("Cancel")
    bOK.Text = Res("OK")
  End Sub

End Class
