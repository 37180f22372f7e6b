Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Lets a property grid edit multi-line text. The converter shows every string value as the
''' placeholder "&lt;...&gt;" instead of its text. StringEditor opens StringEditorForm as a modal
''' dialog. On OK it returns the text passed through StringHelp.FixBreak, and on any other result it
''' returns the unchanged value.
''' </summary>
Public Class MultiLineStringConverter
    Inherits TypeConverter

    ' Methods
    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If (destinationType Is GetType(String)) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function


    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If (destinationType Is GetType(String)) Then
            Return "<...>"
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

Public Class StringEditor
    Inherits UITypeEditor

    ' Methods
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' Using disposes the dialog on both return paths.
        Using myForm As New StringEditorForm
            myForm.tb.Text = CStr(value)
            Dim result As DialogResult = myForm.ShowDialog
            If result = DialogResult.OK Then
                Return StringHelp.FixBreak(myForm.tb.Text)
            Else
                Return CStr(value)
            End If
        End Using
    End Function


    Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' Modal makes the grid show a "..." button that calls EditValue.
        Return UITypeEditorEditStyle.Modal
    End Function

End Class
