Imports System.ComponentModel

''' <summary>
''' The quick choices on the main window: one category per group box, one item per radio button.
''' Edited in a PropertyGrid (Settings > AviSynth), hence properties and expandable classes.
''' </summary>
<Serializable()> Public Class AviSynthMenu
    Property Categories As Category()

    <Serializable(), TypeConverter(GetType(ExpandableObjectConverter))> Public Class Category
        ''' <summary>
        ''' Caption of the group box, may hold a %translate:...% macro.
        ''' </summary>
        Property CategoryName As String
        ''' <summary>
        ''' Name of the script region "#Name ... #End Name" that the chosen item fills.
        ''' </summary>
        Property CategoryRegionName As String
        Property Items As Item()

        Overrides Function ToString() As String
            Return CategoryName
        End Function

        <Serializable(), TypeConverter(GetType(ExpandableObjectConverter))> Public Class Item
            ''' <summary>
            ''' Caption of the radio button, may hold a %translate:...% macro.
            ''' </summary>
            Property Name As String
            ''' <summary>
            ''' Script text written into the region.
            ''' </summary>
            Property Value As String

            ''' <summary>
            ''' Needed by the PropertyGrid's array editor to add items.
            ''' </summary>
            Sub New()
            End Sub

            Sub New(ByVal name As String, ByVal value As String)
                Me.Name = name
                Me.Value = value
            End Sub

            Overrides Function ToString() As String
                Return Name
            End Function
        End Class
    End Class
End Class
