' Edits the visible switches of a command-line definition through a property grid. The constructor
' copies each visible switch into a grid property held by one shared type descriptor. OK writes
' the grid values back into the same switches by name, then closes. Cancel closes without writing.
' Switches with grid options use a converter and option lookup in both directions, while the
' others pass through as plain strings.
Imports System.Windows.Forms

Public Class CommandlineEditor

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal cld As CommandlineDefinition)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        TheCommandlineDefinition = cld

        ThePropertyGrid.Width = ClientSize.Width
        TheControlTranslationProvider.Translate()

        Dim GridProperty As GridProperty
        For Each TheCommandlineSwitch As CommandlineSwitch In TheCommandlineDefinition.Switches
            If TheCommandlineSwitch.Visible Then
                ' Each visible switch makes the form 14 pixels taller, so five visible switches
                ' add 70 pixels.
                Height = Height + 14

                GridProperty = New GridProperty
                GridProperty.Name = TheCommandlineSwitch.Name
                GridProperty.Category = TheCommandlineSwitch.Category
                ' A switch with grid options gets a fixed value list, and its current value
                ' selects the matching option.
                If TheCommandlineSwitch.GridOptions.Length > 0 Then
                    GridProperty.TypeConverter = GetType(GridDefaultValuesConverter)
                    GridProperty.DefaultValues = TheCommandlineSwitch.GridOptions
                    GridProperty.SetGridOption(TheCommandlineSwitch.Value)
                Else
                    GridProperty.Value = TheCommandlineSwitch.Value
                End If
                TheGridTypeDescriptor.Add(GridProperty)
            End If
        Next
        ThePropertyGrid.SelectedObject = TheGridTypeDescriptor
    End Sub

#End Region

    Private TheGridTypeDescriptor As New GridTypeDescriptor

    Private TheCommandlineDefinition As New CommandlineDefinition

    Private Sub bOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOK.Click
        For Each TheCommandlineSwitch As CommandlineSwitch In TheCommandlineDefinition.Switches
            If TheCommandlineSwitch.Visible Then
                If TheCommandlineSwitch.GridOptions.Length > 0 Then
                    ' The value is read back by the switch name that the constructor gave the grid
                    ' property.
                    TheCommandlineSwitch.Value = CType(TheGridTypeDescriptor.GetGridOption(TheCommandlineSwitch.Name).Value, String)
                Else
                    TheCommandlineSwitch.Value = TheGridTypeDescriptor.GetString(TheCommandlineSwitch.Name)
                End If
            End If
        Next
        Me.Close()
    End Sub

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.Close()
    End Sub
End Class
