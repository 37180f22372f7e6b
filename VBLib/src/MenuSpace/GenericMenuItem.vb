Imports System.Reflection
Imports System.Windows.Forms
Imports System.Text
Imports System.ComponentModel


Imports VBLib.GridSpace

Namespace MenuSpace
	''' <summary>
	''' Represents a generic menu item that can invoke a function and can be associated with a keyboard shortcut key.
	''' </summary>
	''' <remarks> This class has been kept as generic as possible though it is built into the DBTreeView / DBDataGrid components
	''' which rely on NameAttribute.. but the rest of this code doesn't rely on DBTreeView / Grid framework.
	''' </remarks>
	<Serializable()> Public Class GenericMenuItem

#Region " Constructors "
		''' <summary>
		''' Constructor.
		''' </summary>
		''' <param name="t">The <see cref="Type"/> containing the method to invoke.</param>
		''' <param name="text">The text to display..</param>
		Public Sub New(ByVal t As Type, ByVal text As String)
			Type = t : Me.Text = text
			ID = ""
			SubItemsValue = New ObjectList()
			Parameters = New ObjectList()
		End Sub
#End Region

#Region " Public Shared Methods "
		''' <summary>
		''' Builds a set of System.Windows.Forms.MenuItem for a MenuItem's Menu structure. 
		''' </summary>
		''' <param name="menu">The MainMenu to clear and build the Menu's on.</param>
		''' <param name="item">The root GenericMenuItem.</param>
		''' <param name="form">The form to associate the menu with.</param>
		''' <returns>A Hashtable relating System.Windows.Forms.MenuItem's with their GenericMenuItem.</returns>
		Public Shared Function BuildMenu(ByVal menu As Menu, ByVal item As GenericMenuItem, ByVal form As Form) As Hashtable
			' KeyPreview lets the form see KeyDown before the focused control does; without it the
			' shortcut handlers added below would not fire while a child control has focus.
			If Not form Is Nothing Then
				form.KeyPreview = True
			End If
			menu.MenuItems.Clear() ' clear the menu's current menuitems.

			' Recursively build the Menu item structure.
			Dim items As New Hashtable()
			GenericMenuItem.BuildMenu(menu, item, form, items)

			Return items
		End Function 'BuildMenu()

		''' <summary>
		''' The root item itself gets no MenuItem; only its descendants do, nested as in the
		''' GenericMenuItem tree. Every created MenuItem is recorded in items.
		''' </summary>
		Private Shared Sub BuildMenu(ByVal menu As Menu, ByVal item As GenericMenuItem, ByVal form As Form, ByVal items As Hashtable)
			For Each subItem As GenericMenuItem In item.SubItems
				Dim menuItem As New MenuItem()
				menuItem.Text = subItem.GetTranslateMacroSolvedText() ' set text

				Dim display As String = subItem.GetKeyDataDisplay() ' set shortcut key text.
				' "-" is the Windows Forms separator text, so it must stay unchanged. The tab puts
				' the shortcut name in the menu's right-hand column.
				If menuItem.Text <> "-" AndAlso display <> "" Then
					menuItem.Text &= ControlChars.Tab & subItem.GetKeyDataDisplay
				End If

				items(menuItem) = subItem ' add menu<->item mapping
				' Assigned even when form is Nothing, so Process then invokes with a Nothing
				' target.
				subItem.Form = form

				' associate the handlers, when using a form.
				If Not form Is Nothing Then
					AddHandler menuItem.Click, AddressOf subItem.HandlesMenuClick ' handle clicking..
					' Each item adds its own KeyDown handler, so items sharing the same KeyData
					' all run on one keypress.
					RemoveHandler form.KeyDown, AddressOf subItem.HandlesFormKeyDown ' drop a handler from an earlier build.
					AddHandler form.KeyDown, AddressOf subItem.HandlesFormKeyDown ' handle shortcut keys.
				End If

				menu.MenuItems.Add(menuItem) ' add this MenuItem to the Menu
				BuildMenu(menuItem, subItem, form, items) ' recursive call on the GenericMenuItem children and this MenuItem
			Next
		End Sub 'BuildMenu()
#End Region

#Region " Public / Protected Events "
		''' <summary>
		''' Handles clicks to a FORM keys directly (using Shortcut key for MenuItems is no good unless the MainMenu is built when its opened - or 'Popopen')
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Public Sub HandlesFormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
			If e.KeyData = KeyData Then
				Me.Process() ' Handles clicking on the Menu. 
			End If
		End Sub
		''' <summary>
		''' Handles clicks on the menu; provided a Form was passed to the <see cref="GenericMenuItem.BuildMenu"/> method.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Public Sub HandlesMenuClick(ByVal sender As Object, ByVal e As EventArgs)
			Me.Process()
		End Sub 'HandlesMenuClick()
#End Region

#Region " Public Methods "
		''' <summary>
		''' Manually invokes the GenericMenuItem method and passes the required parameters.
		''' </summary>
		''' <remarks>
		''' Exceptions are suppressed and show in a MessageBox.
		''' </remarks>
		Public Sub Process()
			Dim MethodInfo As MethodInfo = GetMethod() ' get the method to invoke

			If Not MethodInfo Is Nothing Then
				Try
					' Form is the target instance, which is ignored for Shared methods. A wrong
					' parameter count or type also raises here, so it ends in the same MessageBox.
					MethodInfo.Invoke(Form, Parameters.ToArray()) ' invoke the method; passing the Form and Parameters.
				Catch ex As Exception
					' Exceptions thrown inside the invoked method arrive wrapped in
					' TargetInvocationException. ToString shows the inner chain.
					MessageBox.Show(ex.ToString, Application.ProductName + " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try
			End If

		End Sub 'Process()
#End Region

#Region " Instance Variables "
		''' <summary>
		''' A Form cannot be serialized. After deserialization this is Nothing until BuildMenu
		''' assigns it again.
		''' </summary>
		<NonSerialized()> Private FormValue As Form
		Private TypeValue As Type
		Private TextValue As String
		Private SubItemsValue As ObjectList
		Private KeyDataValue As Keys
		Private MethodNameValue As String = ""
		Private ParametersValue As ObjectList
		Private IDValue As String
#End Region

#Region " Properties "
		''' <summary>
		''' The Form that the method will be invoked; typically passing itself.
		''' </summary>
		Public Property Form() As Form
			Get
				Return Me.FormValue
			End Get
			Set(ByVal Value As Form)
				Me.FormValue = Value
			End Set
		End Property 'Form

		''' <summary>
		''' The Type containing the method to be invoked; typically built from the Assemblies.
		''' </summary>
		Public Property Type() As Type
			Get
				Return Me.TypeValue
			End Get
			Set(ByVal Value As Type)
				Me.TypeValue = Value
			End Set
		End Property 'Type

		''' <summary>
		''' The menu text.
		''' </summary>
		Public Overridable Property Text() As String
			Get
				Return Me.TextValue
			End Get
			Set(ByVal Value As String)
				Me.TextValue = Value
			End Set
		End Property 'Text

		''' <summary>
		''' A sub collection of GenericMenuItems.
		''' </summary>
		Public Property SubItems() As ObjectList
			Get
				Return Me.SubItemsValue
			End Get
			Set(ByVal Value As ObjectList)
				Me.SubItemsValue = Value
			End Set
		End Property 'SubItems

		''' <summary>
		''' All key data used as a shortcut key (when the Form is supplied).
		''' </summary>
		Public Property KeyData() As Keys
			Get
				Return Me.KeyDataValue
			End Get
			Set(ByVal Value As Keys)
				Me.KeyDataValue = Value
			End Set
		End Property 'KeyData

		''' <summary>
		''' The text name of the method to invoke.
		''' </summary>
		Public Property MethodName() As String
			Get
				Return Me.MethodNameValue
			End Get
			Set(ByVal Value As String)
				Me.MethodNameValue = Value
			End Set
		End Property 'MethodName

		''' <summary>
		''' The parameters to pass the method.
		''' </summary>
		Public Property Parameters() As ObjectList
			Get
				Return Me.ParametersValue
			End Get
			Set(ByVal Value As ObjectList)
				Me.ParametersValue = Value
			End Set
		End Property 'Parameters

		''' <summary>
		''' A string id to facilitate identification.
		''' </summary>
		Public Property ID() As String
			Get
				Return Me.IDValue
			End Get
			Set(ByVal Value As String)
				Me.IDValue = Value
			End Set
		End Property 'ID
#End Region

#Region " Public virtual functions "
		''' <summary>
		''' Gets the key data translated into text for display.
		''' </summary>
		''' <returns></returns>
		Public Overridable Function GetKeyDataDisplay() As String
			If Me.KeyData = Keys.None Then
				Return ""
			End If


			' Only one modifier is named, checked in the order Control, Alt, Shift. Example:
			' Ctrl+S is Keys.Control Or Keys.S (&H20000 Or &H53); the Xor leaves &H53, and the
			' result reads as the Ctrl key name + "+S".
			Dim modifiers As Keys = Me.KeyData

			' Stays Nothing when no modifier is set, so only the key name is returned.
			Dim modif As String

			If (Me.KeyData And Keys.Control) = Keys.Control Then
				' A lone modifier is left as is, because Xor would reduce it to 0.
				If modifiers <> Keys.Control Then
					modifiers = (modifiers Xor Keys.Control)
				End If

				modif = Me.GetTextFromWin32(Keys.ControlKey)
			ElseIf (Me.KeyData And Keys.Alt) = Keys.Alt Then
				If modifiers <> Keys.Alt Then
					modifiers = (modifiers Xor Keys.Alt)
				End If

				' Keys.Menu is the virtual key of Alt.
				modif = Me.GetTextFromWin32(Keys.Menu)
			ElseIf (Me.KeyData And Keys.Shift) = Keys.Shift Then
				If modifiers <> Keys.Shift Then
					modifiers = (modifiers Xor Keys.Shift)
				End If

				modif = Me.GetTextFromWin32(Keys.ShiftKey)
			End If

			' MapVirtualKey with mode 0 turns the virtual key into a scan code. GetKeyNameText
			' expects that scan code in bits 16 to 23, hence the shift.
			Dim tmp As Integer = Win32.MapVirtualKey(CInt(modifiers), 0)
			Dim final As Integer = tmp << 16

			' http://msdn.microsoft.com/library/default.asp?url=/library/en-us/winui/winui/windowsuserinterface/userinput/keyboardinput/aboutkeyboardinput.asp
			' - If set, the key is an extended key, such as a function key or a key on the numeric keypad. Otherwise, it is a regular key. 
			If ((((modifiers = Keys.Delete OrElse modifiers = Keys.End) OrElse modifiers = Keys.Insert) OrElse modifiers = Keys.Home) OrElse modifiers = Keys.PageDown) OrElse modifiers = Keys.PageUp OrElse modifiers = Keys.Left OrElse modifiers = Keys.Up OrElse modifiers = Keys.Right OrElse modifiers = Keys.Down Then
				' Bit 24 is the extended-key flag. Without it these keys are named after their
				' numeric keypad twins that share the scan code.
				final = final Or &H1000000 'gets 25th bit
			End If

			If modif Is Nothing Then
				Return Me.GetTextFromWin32(final)
			End If

			Return modif + "+" + Me.GetTextFromWin32(final)

		End Function 'GetKeyDataDisplay()

		''' <summary>
		''' Takes a value already in the GetKeyNameText layout. The Keys overload below builds that
		''' layout itself.
		''' </summary>
		Private Function GetTextFromWin32(ByVal value As Integer) As String
			Dim sb As New StringBuilder(256)
			' Names longer than the 256-character buffer are cut off.
			Win32.GetKeyNameText(value, sb, sb.Capacity)
			Return StringHelp.ToTitleCase(sb.ToString())
		End Function 'GetTextFromWin32()

		Private Function GetTextFromWin32(ByVal k As Keys) As String
			Dim tmp As Integer = Win32.MapVirtualKey(CInt(k), 0)
			Dim sb As New StringBuilder(256)

			Win32.GetKeyNameText(tmp << 16, sb, sb.Capacity)
			Return StringHelp.ToTitleCase(sb.ToString())
		End Function 'GetTextFromWin32

		''' <summary>
		''' If parameters have changed from that is outlined by the method, then the GenericMenuItem internal parameter list is reset.
		''' </summary>
		Public Sub VerifyParameters()
			Dim methodinfo As MethodInfo = Me.GetMethod() ' get the method info
			If Not methodinfo Is Nothing Then
				Dim methodparams As ParameterInfo() = methodinfo.GetParameters() ' get the methodinfo parameters

				' compare the parameters lengths; if different - reset the current parameters.
				If methodparams.Length <> Me.Parameters.Count Then
					Me.CreateDefaultParameters() ' method parameters mismatch; set to default parameters where able.
					Return
				End If

				For i As Integer = 0 To methodparams.Length - 1
					' Exact type equality is required, so a value of a derived type counts as a
					' mismatch.
					If Not (Me.Parameters.Item(i) Is Nothing OrElse methodparams(i).ParameterType.Equals(Me.Parameters.Item(i).GetType())) Then ' check if parameter types match
						Me.CreateDefaultParameters() 'method parameters mismatch; set to default parameters where able.
						Return
					End If
				Next
			End If
		End Sub 'VerifyParameters()

		Private Sub CreateDefaultParameters()
			Me.Parameters = New ObjectList() ' reset parameters list
			Dim methodinfo As MethodInfo = Me.GetMethod() ' get the methodInfo

			If Not methodinfo Is Nothing Then

				Dim methodparams As ParameterInfo() = methodinfo.GetParameters() ' get the methodinfo's parameters

				For Each param As ParameterInfo In methodparams
					Dim value As Object = Nothing
					Dim attributes() As Object = param.GetCustomAttributes(False) ' get all associated attributes

					' try to find the DefaultValue attribute if exists.
					If Not attributes Is Nothing Then
						For Each attribute As Object In attributes
							' A DefaultValue of Nothing counts as absent and falls through to the
							' default creation below.
							If (TypeOf attribute Is DefaultValueAttribute) Then
								value = CType(attribute, DefaultValueAttribute).Value
							End If
						Next
					End If

					' Create a default instance if no DefaultValue exists
					If value Is Nothing Then
						' Value types get their zero value.
						If param.ParameterType.IsValueType Then
							' try to use Activator
							value = Activator.CreateInstance(param.ParameterType)
						Else
							' try to invoke a default constructor with either no parameters, or statically known parameters (string, int32..)
							For Each constructorInfo As ConstructorInfo In param.ParameterType.GetConstructors()

								Dim args As New ArrayList()
								For Each constructorArgInfo As ParameterInfo In constructorInfo.GetParameters()
									' Once one parameter is not a value type, args stays Nothing
									' for the rest of this constructor.
									If (Not args Is Nothing) AndAlso (constructorArgInfo.ParameterType.IsValueType) Then ' prevent useless work..
										args.Add(Activator.CreateInstance(constructorArgInfo.ParameterType)) ' try to create a  new instance of the parameter
									Else
										args = Nothing
									End If

								Next

								If Not args Is Nothing Then
									' An exception from the constructor is not caught here.
									value = constructorInfo.Invoke(args.ToArray()) ' try to invoke the constructor with the arguments.
									Exit For
								End If
							Next
						End If
					End If

					' add the paramter (possibly null)
					Me.Parameters.Add(value)
				Next
			End If
		End Sub 'CreateDefaultParameters	()

		''' <summary>
		''' Retrieves the associated MethodInfo for the GenericMenuItem 
		''' </summary>
		''' <returns>Null if cannot be determined.</returns>
		''' <remarks> Use this method to retrieve the methodInfo; since it is lazily loaded
		''' if need be.</remarks>
		Public Function GetMethod() As MethodInfo
			For Each item As MethodInfo In Me.GetMethods()
				' The first marked method with a matching name wins, so marked overloads past the
				' first are never chosen.
				If item.Name = Me.MethodName Then Return item
			Next

			Return Nothing
		End Function 'GetMethod()
		''' <summary>
		''' Retrieves all MethodInfos that can be exectued by the user.
		''' </summary>
		''' <returns>A list of MethodInfo's.</returns>
		Public Function GetMethods() As ObjectList
			Dim list As New ObjectList()


			' Type must not be Nothing. Public instance and Shared methods are both included,
			' inherited ones as well.
			For Each method As MethodInfo In Me.Type.GetMethods()
				For Each attribute As Object In method.GetCustomAttributes(True) ' find only buttons (methods that use NameAttribute - open ended)
					If TypeOf attribute Is NameAttribute Then
						' A method is added once for each NameAttribute it carries.
						list.Add(method)


					End If
				Next
			Next
			Return list

		End Function 'GetMethods()


		''' <summary>
		''' Gets the text to display for this menu item.
		''' </summary>
		''' <returns></returns>
		Public Overridable Function GetTranslateMacroSolvedText() As String
			' Resolves to the Text property. Overrides can return a translated text here.
			Return text
		End Function

#End Region

	End Class 'GenericMenuItem
End Namespace
