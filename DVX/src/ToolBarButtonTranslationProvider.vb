' Designer extender that keeps a text key and a tooltip key per ToolBarButton in two Hashtables.
' Setting a non-empty text key also writes it into the button text so it shows in the designer,
' while tooltip keys are only stored. Translate, run at runtime, resolves each non-empty key
' through OOP.Res and writes the result into Text or ToolTipText.
Imports System.ComponentModel

<ProvideProperty("Text_ToolBarButtonTranslationProvider", GetType(ToolBarButton)), ProvideProperty("ToolTip_ToolBarButtonTranslationProvider", GetType(ToolBarButton))> _
  Public Class ToolBarButtonTranslationProvider
      Inherits Component
      Implements IExtenderProvider
      Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
          If TypeOf o Is ToolBarButton Then Return True
          Return False
      End Function

#Region "Text"
      Private _Text As New Hashtable
      <Category("_ToolBarButtonTranslationProvider"), RefreshProperties(RefreshProperties.All), DefaultValue("")> _
      Public Function GetText_ToolBarButtonTranslationProvider(ByVal tbb As ToolBarButton) As String
          ' Buttons with no stored key read as "", which equals DefaultValue, so the designer does
          ' not serialize them.
          If _Text.ContainsKey(tbb) Then Return _Text(tbb)
          Return ""
      End Function
      Public Sub SetText_ToolBarButtonTranslationProvider(ByVal tbb As ToolBarButton, ByVal value As String)
          _Text(tbb) = value
          If value = "" Then Return
          tbb.Text = value
      End Sub
#End Region

#Region "ToolTip"
      Private _ToolTip As New Hashtable
      <Category("_ToolBarButtonTranslationProvider"), DefaultValue("")> _
      Public Function GetToolTip_ToolBarButtonTranslationProvider(ByVal tbb As ToolBarButton) As String
          If _ToolTip.ContainsKey(tbb) Then Return _ToolTip(tbb)
          Return ""
      End Function
      Public Sub SetToolTip_ToolBarButtonTranslationProvider(ByVal tbb As ToolBarButton, ByVal value As String)
          _ToolTip(tbb) = value
      End Sub
#End Region

      Public Sub Translate()
          For Each tbb As ToolBarButton In _Text.Keys
              Dim s As String = _Text(tbb)
              ' Empty keys are skipped, so such buttons keep their current text.
              If s = "" Then Continue For
              tbb.Text = OOP.Res(s)
          Next

          For Each tbb As ToolBarButton In _ToolTip.Keys
              Dim s As String = _ToolTip(tbb)
              If s = "" Then Continue For
              ' The resolved tooltip goes straight into the button's own ToolTipText, so no
              ' separate ToolTip object is created here.
              tbb.ToolTipText = OOP.Res(s)
          Next
      End Sub
  End Class
