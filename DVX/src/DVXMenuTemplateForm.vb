' A menu template dialog whose title and OK/Cancel captions are reset through Res after base
' setup.
Imports VBLib.MenuSpace

Public Class DVXMenuTemplateForm
  Inherits MenuTemplateForm

  Public Sub New(ByVal item As GenericMenuItem)
    MyBase.New(item)
    Me.Text = Res("Template")
    bOK.Text = Res("OK")
    bCancel.Text = Res("Cancel")
  End Sub
End Class
