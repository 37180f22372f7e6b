' Builds a dynamic set of named, editable properties for consumers of the System.ComponentModel
' type-descriptor model, such as a property grid. A GridProperty holds a name, category,
' description, editor and converter types and a value, and GridTypeDescriptor keeps them as
' DictionaryEntry items keyed by name. When properties are requested, each item is wrapped in a
' GridPropertyDescriptor whose attributes come from the item's non-empty metadata, and reads and
' writes go straight to the item's Value field. For choice lists, SetGridOption picks a GridOption
' from DefaultValues and installs GridDefaultValuesConverter, which offers those options and maps
' edited strings back to them by their text.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Namespace GridSpace
    ''' <summary>
    ''' A named choice whose Name is what the grid shows, through ToString, while Value is what
    ''' SetGridOption matches against.
    ''' </summary>
    <Serializable()> _
    Public Class GridOption

        Public Name As String
        Public Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            MyBase.New()
            Me.Name = name
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

    End Class
End Namespace

Namespace GridSpace

    ''' <summary>
    ''' Carries a single string given at construction, and may be applied to any target.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)> _
    Public Class NameAttribute
        Inherits Attribute

        Private _value As String

        Public Sub New(ByVal name As String)
            Me._value = name
        End Sub

        Public ReadOnly Property Value() As String
            Get
                Return Me._value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Offers a GridProperty's DefaultValues as the standard values of the property and turns a
    ''' chosen string back into the matching object; it only works when the context's
    ''' PropertyDescriptor is a GridPropertyDescriptor.
    ''' </summary>
    Public Class GridDefaultValuesConverter
        Inherits StringConverter

        Public Sub New()
            MyBase.new()
        End Sub

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Also fills Items keyed by each value's ToString text, so ConvertFrom can resolve a
        ''' string only after this method has run; for options "Small" and "Large", Items maps
        ''' "Small" and "Large" to those two GridOption objects.
        ''' </summary>
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Dim defaultValues() As Object = CType(context.PropertyDescriptor, GridPropertyDescriptor).GridProperty.DefaultValues
            Dim list As ArrayList = New ArrayList()
            Dim item As Object
            For Each item In defaultValues
                ' If two values share the same text, the later one overwrites the earlier entry in
                ' Items but both stay in the returned list.
                Items(item.ToString) = item
                list.Add(item)
            Next item
            Return New StandardValuesCollection(list)
        End Function

        ''' <summary>
        ''' Strings are looked up by text in Items; any other input goes to StringConverter.
        ''' </summary>
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, _
           ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object

            If TypeOf value Is String Then
                If Items.Contains(CType(value, String)) Then
                    Return Items(CType(value, String))
                Else
                    ' An unrecognised string does not raise an error; the property's current value
                    ' is returned, so the edit has no effect.
                    Return CType(context.PropertyDescriptor, GridPropertyDescriptor).GridProperty.Value
                End If
            Else
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function

        ''' <summary>
        ''' Text-to-object map filled by GetStandardValues and read by ConvertFrom.
        ''' </summary>
        Public Items As Hashtable = New System.Collections.Hashtable()
    End Class

    ''' <summary>
    ''' One entry in the grid; a null or empty Category or Description and a null TypeEditor or
    ''' TypeConverter simply add no attribute.
    ''' </summary>
    Public Class GridProperty

        Public Name As String
        Public Category As String
        Public Description As String
        Public TypeEditor As Type
        Public TypeConverter As Type
        Public Value As Object
        ''' <summary>
        ''' For choice properties every element must be a GridOption, since SetGridOption casts each
        ''' one in its loop.
        ''' </summary>
        Public DefaultValues() As Object
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Selects the first option whose Value equals the argument and stores the GridOption
        ''' itself, not the raw value; with options ("Small",1) and ("Large",2), passing 2 stores
        ''' the "Large" option.
        ''' </summary>
        Public Sub SetGridOption(ByVal gridOptionValue As Object)
            ' Set before the search, so the converter is already installed even when no option
            ' matches and the exception below is thrown.
            Me.TypeConverter = GetType(GridDefaultValuesConverter)
            Dim currentOption As GridOption
            For Each currentOption In Me.DefaultValues
                If currentOption.Value.Equals(gridOptionValue) Then
                    Me.Value = currentOption
                    Exit Sub
                End If
            Next
            Throw New System.Exception
        End Sub

    End Class


    ''' <summary>
    ''' The component object handed to the grid; its property list is built from Items on each
    ''' request instead of from declared members.
    ''' </summary>
    Public Class GridTypeDescriptor
        Implements ICustomTypeDescriptor
        Public Sub New()
            Me.Items = New ObjectList()
        End Sub

        ''' <summary>
        ''' Passing True makes TypeDescriptor skip this object's own ICustomTypeDescriptor, which
        ''' would otherwise call back into these methods.
        ''' </summary>
        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        ''' <summary>
        ''' No property is marked as the default one.
        ''' </summary>
        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Public Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            ' Forwards to the filtered overload, which does not use its argument.
            Return CType(Me, ICustomTypeDescriptor).GetProperties(New Attribute(0) {})
        End Function

        ''' <summary>
        ''' Every item produces one descriptor, in Items order, whatever attributes are passed in.
        ''' </summary>
        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim properties As ArrayList = new ArrayList()
            Dim attrs as ArrayList
            Dim desc as GridPropertyDescriptor
            For Each dict as DictionaryEntry in Me.items
                attrs = new ArrayList
                Dim prop as GridProperty = DirectCast(dict.value, GridProperty)
                If prop.Category IsNot Nothing AndAlso prop.Category <> "" Then attrs.Add(New System.ComponentModel.CategoryAttribute(prop.Category))
                If prop.Description IsNot Nothing AndAlso prop.Description <> "" Then attrs.Add(New System.ComponentModel.DescriptionAttribute(prop.Description))
                ' The editor is registered as a UITypeEditor, so TypeEditor should name a
                ' UITypeEditor subclass.
                If prop.TypeEditor IsNot Nothing Then attrs.Add(New System.ComponentModel.EditorAttribute(prop.TypeEditor, GetType(System.Drawing.Design.UITypeEditor)))
                If prop.TypeConverter IsNot Nothing Then attrs.Add(New System.ComponentModel.TypeConverterAttribute(prop.TypeConverter))
                desc = New GridPropertyDescriptor(prop.name, prop, CType(attrs.ToArray(GetType(Attribute)), Attribute()))
                properties.Add(desc)
            Next
            Return New PropertyDescriptorCollection(CType(properties.ToArray(GetType(PropertyDescriptor)), PropertyDescriptor()))
        End Function

        ''' <summary>
        ''' Descriptors ignore the component they are given, so returning this object is enough.
        ''' </summary>
        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
        ''' <summary>
        ''' Holds DictionaryEntry values whose Key is the property name and whose Value is the
        ''' GridProperty.
        ''' </summary>
        Property Items() As ObjectList

        ''' <summary>
        ''' Duplicate names are not rejected; GetValue finds only the first.
        ''' </summary>
        Public Sub Add(ByVal gp As GridProperty)
            Me.Items.Add(New DictionaryEntry(gp.Name, gp))
        End Sub

        ''' <summary>
        ''' Linear search by exact name; returns Nothing when no item matches.
        ''' </summary>
        Public Function GetValue(ByVal name As String) As Object
            Dim value as Object
            For Each e As DictionaryEntry In Me.Items
                If CStr(e.Key) = name Then
                    value = DirectCast(e.Value, GridProperty).Value
                    Exit For
                End If
            Next
            GetValue = value

        End Function
        Public Function GetString(Byval name As String) As String
            Return CStr(Me.GetValue(name))
        End Function
        ''' <summary>
        ''' Throws if the stored value is not a GridOption, as for properties never set through
        ''' SetGridOption.
        ''' </summary>
        Public Function GetGridOption(Byval name As String) As GridOption
            Return DirectCast(Me.GetValue(name), GridOption)
        End Function
    End Class


    ''' <summary>
    ''' Links one GridProperty to the component model, storing values in that item rather than in
    ''' the component.
    ''' </summary>
    Public Class GridPropertyDescriptor
        Inherits PropertyDescriptor
        Public GridProperty As GridProperty
        Public Sub New(ByVal name As String, ByVal item As GridProperty, ByVal attributes() As Attribute)
            MyBase.New(name, attributes)
            Me.GridProperty = item

        End Sub

        Public Overrides ReadOnly Property ComponentType() As Type
            Get
                Return Me.GridProperty.GetType()
            End Get
        End Property

        ''' <summary>
        ''' GetProperties never adds ReadOnlyAttribute, so descriptors it builds are editable.
        ''' </summary>
        Public Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return Attributes.Matches(ReadOnlyAttribute.Yes)
            End Get
        End Property

        ''' <summary>
        ''' Taken from the current value, so Value must not be Nothing when the grid asks for the
        ''' type.
        ''' </summary>
        Public Overrides ReadOnly Property PropertyType() As Type
            Get
                Return Me.GridProperty.Value.GetType()
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return Me.GridProperty.value
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
            ' reset value not supported
        End Sub

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Me.GridProperty.Value = value
        End Sub

        ''' <summary>
        ''' Returning False means no value is ever reported as changed from a default.
        ''' </summary>
        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

End Namespace
