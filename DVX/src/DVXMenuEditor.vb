' A menu editor whose captions and tooltips are all set through Res, and which opens a
' DVXMenuTemplateForm for templates. Its shared Rebuild takes the old items' KeyDown handlers off
' the form before GenericMenuItem.BuildMenu builds the new menu.
Imports VBLib.MenuSpace

Public Class DVXMenuEditor
  Inherits MenuEditor

  Public Sub New(ByVal item As GenericMenuItem, ByVal type As Type, ByVal defaultMenu As DefaultMenuDelegate)
    MyBase.New(item, type, defaultMenu)
    Me.Text = Res("Menu Editor")
    lText.Text = Res("Text") & ":"
    lID.Text = Res("ID") & ":"
    lHotKey.Text = Res("Hotkey") & ":"
    lAction.Text = Res("Action") & ":"
    lParams.Text = Res("Parameters") & ":"
    miNew.Text = Res("New")
    miNewFromTemplate.Text = Res("New From Template") & "..."
    miDelete.Text = Res("Delete")
    miReset.Text = Res("Reset")
    miPreview.Text = Res("Preview")
    bOK.Text = Res("OK")
    bCancel.Text = Res("Cancel")
    ' ComponentTips is indexed by control, and each assignment sets or replaces the tooltip text
    ' for that control.
    ComponentTips(tv) = Res("Rightclick for available options. Pressing Ctrl while dragging moves as sub-item.")
    ComponentTips(miNew) = Res("Creates a empty menu item.")
    ComponentTips(miNewFromTemplate) = Res("Opens a dialog to create a menu item based on a template.")
    ComponentTips(miReset) = Res("Resets the menu to the defaults.")
    ComponentTips(miPreview) = Res("Shows a preview of the menu.")
    ComponentTips(tbID) = Res("Identifier required to implement specific tasks.")
  End Sub

  ''' <summary>
  ''' Builds the edited menu on the form anew. The old items' shortcut handlers are taken off the
  ''' form first, so removed or changed hotkeys no longer fire.
  ''' </summary>
  Public Shared Function Rebuild(ByVal menu As Menu, ByVal oldItems As Hashtable, ByVal item As GenericMenuItem, ByVal form As Form) As Hashtable
    ' The For Each casts every value to GenericMenuItem, so oldItems must hold only such items.
    For Each i As GenericMenuItem In oldItems.Values
      RemoveHandler form.KeyDown, AddressOf i.HandlesFormKeyDown
    Next

    ' The returned table is the one to pass as oldItems on the next call, so those handlers can be
    ' removed.
    Return GenericMenuItem.BuildMenu(menu, item, form)
  End Function

  ''' <summary>
  ''' The base editor gets a template dialog whose captions go through Res.
  ''' </summary>
  Protected Overrides Function GetTemplateForm(ByVal item As GenericMenuItem) As MenuTemplateForm
    Return New DVXMenuTemplateForm(item)
  End Function

End Class
