' Lets the forms designer attach a public field name to each checkbox, text box, combo box, radio
' button or track bar, then copies values between those controls and the public fields of
' BindingObject in either direction. The extender property stores the field name per control in
' _ControlHoldsValue, and _ControlTypeHoldsProperty says which control property carries the value.
' SetControls pushes field values into controls and SetObject pulls them back, so BindingObject
' must be assigned before either call. The two nested converters fill the designer drop-downs: one
' lists candidate types for BindingType, the other lists that type's fields.
Option Explicit On 
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

REM *************************************************************************
REM
REM ControlFieldBindingProvider
REM
REM Public Properties
REM    BindingObject
REM
REM Public Methods
REM    SetControls()
REM    SetObject()
REM
REM ************************************************************************

<ProvideProperty("Setting_ControlFieldBindingProvider", GetType(Control))> _
Public Class ControlFieldBindingProvider
Inherits System.ComponentModel.Component
Implements IExtenderProvider

''' <summary>
''' Keyed by the exact runtime type, so a class derived from TextBox or another listed control is
''' neither extended nor bound.
''' </summary>
Dim _ControlTypeHoldsProperty As Hashtable = New Hashtable
Dim _ControlHoldsValue As Hashtable = New Hashtable
''' <summary>
''' Shared across all provider instances so that FieldConverter, which holds no provider reference,
''' can find the provider from the control being edited.
''' </summary>
Shared _ControlHoldsProvider As Hashtable = New Hashtable
Public BindingObject As Object
Dim _BindingType As Type

Public Sub New()
   _ControlTypeHoldsProperty(GetType(CheckBox)) = "Checked"
   _ControlTypeHoldsProperty(GetType(TextBox)) = "Text"
   _ControlTypeHoldsProperty(GetType(ComboBox)) = "SelectedItem"
   _ControlTypeHoldsProperty(GetType(RadioButton)) = "Checked"
   _ControlTypeHoldsProperty(GetType(TrackBar)) = "Value"
End Sub

''' <summary>
''' Falls through to the default False for any type not in the table.
''' </summary>
Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
   If _ControlTypeHoldsProperty.ContainsKey(extendee.GetType) Then
      Return True
   End If
End Function

''' <summary>
''' Reading the property also registers this provider for the control in the shared table so
''' FieldConverter can find it; a control with no field set reads as an empty string.
''' </summary>
<TypeConverter(GetType(FieldConverter)), Category("_ControlFieldBindingProvider")> _
Public Function GetSetting_ControlFieldBindingProvider(ByVal c As Control) As String
' returns the field to bind to
   _ControlHoldsProvider(c) = Me
   If _ControlHoldsValue.Contains(c) Then
      Return _ControlHoldsValue.Item(c)
   Else
      Return ""
   End If
End Function

<TypeConverter(GetType(FieldConverter))> _
Public Sub SetSetting_ControlFieldBindingProvider(ByVal c As Control, ByVal s As String)
   ' sets the field to bind to
   _ControlHoldsValue(c) = s
   _ControlHoldsProvider(c) = Me
End Sub

<TypeConverter(GetType(ApplicationTypeConverter))> _
Public Property BindingType() As Type
   Get
      Return _BindingType
   End Get
   Set(ByVal Value As Type)
      _BindingType = Value
   End Set
End Property

''' <summary>
''' Matches controls to fields by name, and a field bound to several controls updates each of them.
''' A field whose value is Nothing leaves its controls untouched. For example, an Integer field
''' holding 5 bound to a TextBox is converted by Int32Converter to the string "5" for Text, while
''' the same field bound to a TrackBar is assigned to Value directly.
''' </summary>
Public Sub SetControls()
   ' for each field in the object
   ' do for all controls with that field
   For Each f As FieldInfo In BindingObject.GetType.GetFields
      For Each c As Control In _ControlHoldsValue.Keys
         If f.Name = CStr(_ControlHoldsValue.Item(c)) AndAlso _ControlTypeHoldsProperty.ContainsKey(c.GetType) Then
            Dim o As Object = f.GetValue(BindingObject)
            Dim p As PropertyInfo
            For Each p In c.GetType.GetProperties
               If o IsNot Nothing AndAlso p.Name = CStr(_ControlTypeHoldsProperty.Item(c.GetType)) Then
                  ' ComboBox.SelectedItem is typed Object, so any value is assigned to it
                  ' unconverted.
                  If p.PropertyType Is o.GetType OrElse p.PropertyType Is GetType(Object) Then
                     p.SetValue(c, o, Nothing)
                  ElseIf TypeDescriptor.GetConverter(o).CanConvertTo(p.PropertyType) Then
                     Dim v As Object = TypeDescriptor.GetConverter(o).ConvertTo(o, p.PropertyType)
                     p.SetValue(c, v, Nothing)
                  Else
                     ' Last resort when the value's TypeConverter cannot produce the property
                     ' type; Convert.ChangeType throws if the value cannot be converted either.
                     p.SetValue(c, Convert.ChangeType(o, p.PropertyType), Nothing)
                  End If
               End If
            Next
         End If
      Next
   Next
End Sub

''' <summary>
''' Reverse of SetControls, reading the mapped control property into the field of the same bound
''' name.
''' </summary>
Public Sub SetObject()
   ' for each field in the object
   ' check each control for a field to bind to
   For Each f As FieldInfo In BindingObject.GetType.GetFields
      For Each c As Control In _ControlHoldsValue.Keys
         If f.Name = CStr(_ControlHoldsValue.Item(c)) AndAlso _ControlTypeHoldsProperty.ContainsKey(c.GetType) Then
            Dim p As PropertyInfo
            For Each p In c.GetType.GetProperties
               If p.Name = CStr(_ControlTypeHoldsProperty.Item(c.GetType)) Then
                  Dim o As Object = p.GetValue(c, Nothing)
                  ' set the field with the value from the property
                  If o IsNot Nothing Then
                     ' A Nothing property value, such as an empty SelectedItem, leaves the field
                     ' unchanged. For a TextBox holding "42" and an Integer field, the base
                     ' StringConverter only converts to String, so the value reaches
                     ' Convert.ChangeType and becomes 42; non-numeric text makes that call throw.
                     If o.GetType Is f.FieldType Then
                        f.SetValue(BindingObject, o)
                     ElseIf TypeDescriptor.GetConverter(o).CanConvertTo(f.FieldType) Then
                        Dim v As Object = TypeDescriptor.GetConverter(o).ConvertTo(o, f.FieldType)
                        f.SetValue(BindingObject, v)
                     Else
                        f.SetValue(BindingObject, Convert.ChangeType(o, f.FieldType))
                     End If
                  End If
               End If
            Next
         End If
      Next
   Next
End Sub

''' <summary>
''' Offers the sorted full names of the serializable types in the assembly that contains this code
''' as the BindingType choices.
''' </summary>
Public Class ApplicationTypeConverter
Inherits StringConverter

   Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
   End Function

   Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Dim al As ArrayList = New ArrayList
      Dim t As Type

      For Each t In System.Reflection.Assembly.GetExecutingAssembly.GetTypes
         If t.IsSerializable Then
            al.Add(t.FullName)
         End If
      Next
      al.Sort()
      Return New StandardValuesCollection(al)
   End Function

   Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
      If TypeOf (value) Is String Then
         ' Type.GetType resolves a name that is not assembly-qualified only in the calling
         ' assembly or the core library, and returns Nothing when it finds no match.
         Return System.Type.GetType(CType(value, String))
      End If
      Return MyBase.ConvertFrom(context, culture, value)
   End Function
End Class

''' <summary>
''' Lists the field names of the BindingType belonging to the provider that the shared table records
''' for the control being edited.
''' </summary>
Public Class FieldConverter
Inherits StringConverter
   Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
   End Function

   Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Dim al As ArrayList = New ArrayList
      ' Any failure, such as a control with no registered provider or an unset BindingType, is
      ' swallowed and yields an empty list.
      Try
         Dim c As ControlFieldBindingProvider
         c = _ControlHoldsProvider.Item(context.Instance)
         Dim f As FieldInfo
         For Each f In c.BindingType.GetFields
            al.Add(f.Name)
         Next
         al.Sort()
      Catch ex As Exception
      End Try
      Return New StandardValuesCollection(al)
   End Function
End Class
End Class
