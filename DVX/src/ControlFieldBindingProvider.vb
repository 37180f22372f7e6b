''' <summary>
''' The VBLib binding provider at DVX root, with the setter name the DVX designer files call.
''' </summary>
Public Class ControlFieldBindingProvider
    Inherits VBLib.ControlFieldBindingProvider

    ''' <summary>
    ''' Binds the control to the field of BindingObject with this name; "" leaves it unbound.
    ''' </summary>
    Public Sub SetSetting(ByVal c As Control, ByVal field As String)
        SetSetting_ControlFieldBindingProvider(c, field)
    End Sub
End Class
