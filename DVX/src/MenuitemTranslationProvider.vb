' Designer extender that stores a translation key per MenuItem and shows it in the menu text at
' design time. Translate later replaces each item's text with the OOP.Trans.GetText result for its
' key.
Imports System.ComponentModel
Imports DotNetHelp

<ProvideProperty("Text_MenuItemTranslationProvider", GetType(MenuItem))> _
  Public Class MenuItemTranslationProvider
      Inherits Component
      Implements IExtenderProvider
      Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
          If TypeOf o Is MenuItem Then Return True
          Return False
      End Function

#Region "Text_MenuItemTranslationProvider"
      Private _Text As New Hashtable
      <DefaultValue(""), RefreshProperties(RefreshProperties.All), Category("_MenuItemTranslationProvider")> _
      Public Function GetText_MenuItemTranslationProvider(ByVal mi As MenuItem) As String
          ' Items with no stored key, separators "-" included, read as "". That matches
          ' DefaultValue, so nothing is serialized for them.
          If _Text.ContainsKey(mi) Then Return _Text(mi)
          If mi.Text = "-" Then Return ""

          Return ""
      End Function
      Public Sub SetText_MenuItemTranslationProvider(ByVal mi As MenuItem, ByVal value As String)
          _Text(mi) = value
          If value = "" Then Return ' beim hinzufügen ist da mal ein leerer Wert, da wird sonst der Parent null
          ' A key containing "(" is stored but not copied into the menu text; Translate still uses
          ' it.
          If StringHelp.Contains(value, "(") Then Return
          mi.Text = value
      End Sub
#End Region

      Public Sub Translate()
          For Each mi As MenuItem In _Text.Keys
              Dim s As String = _Text(mi)
              ' Items with an empty key keep their current text.
              If s = "" Then Continue For
              mi.Text = OOP.Trans.GetText(s)
          Next
      End Sub
  End Class
