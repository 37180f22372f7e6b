Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Grid editor for a directory property: opens a folder browser at the current value. Cancelling
''' keeps the value.
''' </summary>
Public Class DirectoryEditor
    Inherits UITypeEditor

    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim d As New FolderBrowserDialog
        d.Description = Res("Please select a directory.")
        d.SelectedPath = CStr(value)

        If d.ShowDialog = DialogResult.OK Then Return d.SelectedPath
        Return value
    End Function

    Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
End Class
