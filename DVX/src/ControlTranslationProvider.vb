' Lets the forms designer attach a translation key for text and another for a tooltip to common
' controls, keeping each kind in its own Hashtable keyed by the control. A non-empty text key is
' also copied straight into Control.Text so the designer shows it, while tooltip keys are only
' stored. Translate is run later at runtime: it resolves every stored key through
' OOP.Trans.GetText and writes the result to the control text or into a ToolTip.
Imports System.ComponentModel

<ProvideProperty("Text_ControlTranslationProvider", GetType(Control)), ProvideProperty("ToolTip_ControlTranslationProvider", GetType(Control))> _
Public Class ControlTranslationProvider
    Inherits Component
    Implements IExtenderProvider
    Public Function CanExtend(ByVal o As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Only these nine control types, and classes derived from them, get the two extra
        ' properties in the property grid.
        If TypeOf o Is Button OrElse TypeOf o Is TextBox OrElse TypeOf o Is Label OrElse TypeOf o Is CheckBox OrElse TypeOf o Is RadioButton OrElse TypeOf o Is ComboBox OrElse TypeOf o Is CheckedListBox OrElse TypeOf o Is GroupBox OrElse TypeOf o Is Form Then
            Return True
        End If
        Return False
    End Function

#Region "Text_ControlTranslationProvider"
    Private _Text As New Hashtable
    ''' <summary>
    ''' A control with no stored key reads as "", which equals DefaultValue, so the designer writes
    ''' nothing for it.
    ''' </summary>
    <Category("_ControlTranslationProvider"), RefreshProperties(RefreshProperties.All), DefaultValue("")> _
    Public Function GetText_ControlTranslationProvider(ByVal c As Control) As String
        If _Text.ContainsKey(c) Then Return _Text(c)
        Return ""
    End Function
    Public Sub SetText_ControlTranslationProvider(ByVal c As Control, ByVal value As String)
        _Text(c) = value
        If value = "" Then Return
        c.Text = value
    End Sub

#End Region

#Region "ToolTip_ControlTranslationProvider"
    Private _ToolTip As New Hashtable
    <DefaultValue(""), Category("_ControlTranslationProvider")> _
    Public Function GetToolTip_ControlTranslationProvider(ByVal c As Control) As String
        If _ToolTip.ContainsKey(c) Then Return _ToolTip(c)
        Return ""
    End Function
    Public Sub SetToolTip_ControlTranslationProvider(ByVal c As Control, ByVal value As String)
        _ToolTip(c) = value
    End Sub
#End Region

    Public Sub Translate()
        Dim t As ToolTip
        For Each c As Control In _Text.Keys
            Dim s As String = _Text(c)
            ' Empty keys are skipped, so such controls keep whatever text they already have.
            If s = "" Then Continue For
            c.Text = OOP.Trans.GetText(s)
        Next

        For Each c As Control In _ToolTip.Keys
            Dim s As String = _ToolTip(c)
            If s = "" Then Continue For
            ' The ToolTip is created once per Translate call, and only when the first non-empty
            ' key turns up. The delays are in milliseconds, so a tip stays up for 20 seconds.
            If t Is Nothing Then
                t = New ToolTip
                t.AutoPopDelay = 20000
                t.InitialDelay = 500
                t.ReshowDelay = 1000
            End If
            t.SetToolTip(c, OOP.Trans.GetText(s))
        Next
    End Sub
End Class
