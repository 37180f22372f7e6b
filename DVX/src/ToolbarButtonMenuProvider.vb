' Designer extender that links each ToolBarButton to a MenuItem, so that clicking the button
' performs that menu item's click. The first assignment subscribes OnClick to the ButtonClick
' event of that button's parent ToolBar; later assignments only update the map.
Imports System.ComponentModel

<ProvideProperty("MenuItem_ToolbarButtonMenuProvider", GetType(ToolBarButton))> _
Public Class ToolbarButtonMenuProvider
    Inherits Component
    Implements IExtenderProvider
    Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
        If TypeOf o Is ToolBarButton Then Return True
        Return False
    End Function
    Private _Values As New Hashtable
    <Category("_ToolbarButtonMenuProvider")> _
    Public Function GetMenuItem_ToolbarButtonMenuProvider(ByVal tbb As ToolBarButton) As MenuItem
        ' With no entry the function ends without a Return and yields Nothing.
        If _Values.ContainsKey(tbb) Then Return _Values(tbb)
    End Function
    Public Sub SetMenuItem_ToolbarButtonMenuProvider(ByVal tbb As ToolBarButton, ByVal mi As MenuItem)
        _Values(tbb) = mi
        If _HandlerAdded = False Then
            _HandlerAdded = True
            ' tbb.Parent must already be set when the first menu item is assigned.
            AddHandler tbb.Parent.ButtonClick, AddressOf OnClick
        End If
    End Sub
    Private _HandlerAdded As Boolean
    Private Sub OnClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        ' The Hashtable yields Nothing for an unmapped button, so clicks on such buttons do
        ' nothing.
        Dim mi As MenuItem = _Values(e.Button)
        If mi IsNot Nothing Then mi.PerformClick()
    End Sub
End Class
