Imports System.Globalization
Imports System.Reflection
Imports VBLib.GridSpace

Namespace MenuSpace
	''' <summary>
	''' Edits a GenericMenuItem tree. It works on a clone of the item, so Cancel changes nothing;
	''' after OK the edited tree is in TheGenericMenuItem.
	''' </summary>
	Public Class MenuEditor
		Inherits System.Windows.Forms.Form

#Region " Public Instance Variables "
		''' <summary>
		''' The edited root item (a clone of the item passed in).
		''' </summary>
		Public TheGenericMenuItem As GenericMenuItem
		''' <summary>
		''' Tooltip texts keyed by control or MenuItem, shown once the form loads.
		''' </summary>
		Public ComponentTips As New Hashtable
#End Region

#Region " Controls "
		Protected Friend WithEvents tv As TreeView
		Protected Friend WithEvents tbText As TextBox
		Protected Friend WithEvents tbID As TextBox
		Protected Friend WithEvents tbHotKey As TextBox
		Protected Friend WithEvents cbAction As ComboBox
		Protected Friend WithEvents tbParams As TextBox
		Protected Friend lText, lID, lHotKey, lAction, lParams As Label
		Protected Friend WithEvents bOK As Button
		Protected Friend WithEvents bCancel As Button
		Protected Friend WithEvents miNew, miNewFromTemplate, miDelete, miReset, miPreview As MenuItem
		Protected Friend TipProvider As ToolTip
#End Region

		Private MenuType As Type
		Private DefaultMenu As DefaultMenuDelegate
		Private Loading As Boolean

#Region " Constructor "
		Public Sub New(ByVal item As GenericMenuItem, ByVal type As Type, ByVal defaultMenu As DefaultMenuDelegate)
			MenuType = type
			Me.DefaultMenu = defaultMenu
			TheGenericMenuItem = CType(ObjectHelp.GetClone(item), GenericMenuItem)

			tv = New TreeView
			tv.HideSelection = False
			tv.AllowDrop = True
			tv.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
			tv.SetBounds(8, 8, 240, 368)

			miNew = New MenuItem("New")
			miNewFromTemplate = New MenuItem("New From Template...")
			miDelete = New MenuItem("Delete")
			miReset = New MenuItem("Reset")
			miPreview = New MenuItem("Preview")
			tv.ContextMenu = New ContextMenu(New MenuItem() {miNew, miNewFromTemplate, miDelete, New MenuItem("-"), miReset, miPreview})

			lText = NewLabel("Text:", 8)
			lID = NewLabel("ID:", 36)
			lHotKey = NewLabel("Hotkey:", 64)
			lAction = NewLabel("Action:", 92)
			lParams = NewLabel("Parameters:", 120)

			tbText = New TextBox
			tbID = New TextBox
			tbHotKey = New TextBox
			' Filled only by KeyDown, which stores the pressed key combination.
			tbHotKey.ReadOnly = True
			tbHotKey.BackColor = SystemColors.Window
			cbAction = New ComboBox
			cbAction.DropDownStyle = ComboBoxStyle.DropDownList
			' One parameter per line, in the order of GenericMenuItem.Parameters.
			tbParams = New TextBox
			tbParams.Multiline = True
			tbParams.AcceptsReturn = True
			tbParams.ScrollBars = ScrollBars.Both
			tbParams.WordWrap = False

			Dim y As Integer = 8
			For Each c As Control In New Control() {tbText, tbID, tbHotKey, cbAction}
				c.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
				c.SetBounds(344, y, 208, 21)
				y += 28
			Next
			tbParams.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
			tbParams.SetBounds(344, 120, 208, 256)

			bOK = New Button
			bOK.Text = "OK"
			bOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
			bOK.SetBounds(392, 384, 76, 24)
			bCancel = New Button
			bCancel.Text = "Cancel"
			bCancel.DialogResult = DialogResult.Cancel
			bCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
			bCancel.SetBounds(476, 384, 76, 24)

			' The action list holds the methods of type that carry a NameAttribute, shown by
			' that name; the empty entry is for items without action (sub menus, separators).
			cbAction.Items.Add(New ActionEntry("", ""))
			For Each m As MethodInfo In New GenericMenuItem(type, "").GetMethods()
				If FindAction(m.Name) = -1 Then
					Dim name As NameAttribute = CType(m.GetCustomAttributes(GetType(NameAttribute), True)(0), NameAttribute)
					cbAction.Items.Add(New ActionEntry(name.Value, m.Name))
				End If
			Next

			TipProvider = New ToolTip
			ClientSize = New Size(560, 416)
			Controls.AddRange(New Control() {tv, lText, lID, lHotKey, lAction, lParams, tbText, tbID, tbHotKey, cbAction, tbParams, bOK, bCancel})
			AcceptButton = bOK
			CancelButton = bCancel
			StartPosition = FormStartPosition.CenterParent
			ShowInTaskbar = False
			MinimizeBox = False
			Text = "Menu Editor"

			PopulateTreeView(TheGenericMenuItem)
		End Sub
#End Region

#Region " Protected methods "
		''' <summary>
		''' The dialog New From Template shows; it offers the default menu's items.
		''' </summary>
		Protected Overridable Function GetTemplateForm(ByVal item As GenericMenuItem) As MenuTemplateForm
			Return New MenuTemplateForm(item)
		End Function

		Protected Overrides Sub OnLoad(ByVal e As EventArgs)
			' Applied here, not in New, because subclasses fill ComponentTips after the base
			' constructor.
			For Each entry As DictionaryEntry In ComponentTips
				If TypeOf entry.Key Is Control Then
					TipProvider.SetToolTip(CType(entry.Key, Control), CStr(entry.Value))
				ElseIf TypeOf entry.Key Is MenuItem Then
					AddHandler CType(entry.Key, MenuItem).Select, AddressOf MenuItemSelect
				End If
			Next
			MyBase.OnLoad(e)
		End Sub
#End Region

#Region " Private methods "
		Private Class ActionEntry
			Public Name, MethodName As String

			Public Sub New(ByVal name As String, ByVal methodName As String)
				Me.Name = name : Me.MethodName = methodName
			End Sub

			Public Overrides Function ToString() As String
				Return Name
			End Function
		End Class

		Private Function NewLabel(ByVal text As String, ByVal y As Integer) As Label
			Dim l As New Label
			l.Text = text
			l.SetBounds(256, y + 3, 84, 18)
			Return l
		End Function

		Private Function FindAction(ByVal methodName As String) As Integer
			For i As Integer = 0 To cbAction.Items.Count - 1
				If CType(cbAction.Items(i), ActionEntry).MethodName = methodName Then Return i
			Next
			Return -1
		End Function

		Private ReadOnly Property Current() As GenericMenuItem
			Get
				If tv.SelectedNode Is Nothing Then Return Nothing
				Return CType(tv.SelectedNode.Tag, GenericMenuItem)
			End Get
		End Property

		''' <summary>
		''' Shows the whole tree, the root as a node too, and selects the node of selection.
		''' </summary>
		Private Sub PopulateTreeView(Optional ByVal selection As GenericMenuItem = Nothing)
			tv.BeginUpdate()
			tv.Nodes.Clear()
			Dim selectedNode As TreeNode = AddNode(TheGenericMenuItem, tv.Nodes, selection)
			tv.ExpandAll()
			tv.EndUpdate()
			tv.SelectedNode = If(selectedNode Is Nothing, tv.Nodes(0), selectedNode)
		End Sub

		Private Function AddNode(ByVal item As GenericMenuItem, ByVal nodes As TreeNodeCollection, ByVal selection As GenericMenuItem) As TreeNode
			Dim node As New TreeNode(item.GetTranslateMacroSolvedText)
			node.Tag = item
			nodes.Add(node)
			Dim ret As TreeNode = If(item Is selection, node, Nothing)

			For Each subItem As GenericMenuItem In item.SubItems
				Dim found As TreeNode = AddNode(subItem, node.Nodes, selection)
				If ret Is Nothing Then ret = found
			Next
			Return ret
		End Function

		''' <summary>
		''' Adds a new item after the selected one, or into the root when the root is selected.
		''' </summary>
		Private Sub AddItem(ByVal item As GenericMenuItem)
			Dim node As TreeNode = tv.SelectedNode
			If node Is Nothing OrElse node.Parent Is Nothing Then
				TheGenericMenuItem.SubItems.Add(item)
			Else
				Dim list As ObjectList = CType(node.Parent.Tag, GenericMenuItem).SubItems
				list.Insert(list.IndexOf(node.Tag) + 1, item)
			End If
			PopulateTreeView(item)
		End Sub

		Private Sub ShowParameters(ByVal item As GenericMenuItem)
			Dim lines As New ArrayList
			For Each param As Object In item.Parameters
				lines.Add(Convert.ToString(param, CultureInfo.InvariantCulture))
			Next
			tbParams.Lines = CType(lines.ToArray(GetType(String)), String())
		End Sub

		''' <summary>
		''' Converts a parameter line to the method's parameter type; on failure the text stays,
		''' and VerifyParameters resets it on OK.
		''' </summary>
		Private Function ToParameter(ByVal value As String, ByVal t As Type) As Object
			Try
				If t.IsEnum Then Return [Enum].Parse(t, value, True)
				Return Convert.ChangeType(value, t, CultureInfo.InvariantCulture)
			Catch
				Return value
			End Try
		End Function

		Private Sub VerifyParameters(ByVal item As GenericMenuItem)
			item.VerifyParameters()
			For Each subItem As GenericMenuItem In item.SubItems
				VerifyParameters(subItem)
			Next
		End Sub

		Private Sub MenuItemSelect(ByVal sender As Object, ByVal e As EventArgs)
			' Shown above the cursor, so the open menu does not cover it.
			Dim pos As Point = PointToClient(Cursor.Position)
			TipProvider.Show(CStr(ComponentTips(sender)), Me, pos.X, pos.Y - 32, 3000)
		End Sub
#End Region

#Region " Event Handlers "
		Private Sub tv_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tv.AfterSelect
			Dim item As GenericMenuItem = Current
			Loading = True
			tbText.Text = item.Text
			tbID.Text = item.ID
			tbHotKey.Text = item.GetKeyDataDisplay
			cbAction.SelectedIndex = Math.Max(0, FindAction(item.MethodName))
			ShowParameters(item)
			Loading = False
		End Sub

		Private Sub tbText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbText.TextChanged
			If Loading OrElse Current Is Nothing Then Return
			Current.Text = tbText.Text
			tv.SelectedNode.Text = Current.GetTranslateMacroSolvedText
		End Sub

		Private Sub tbID_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbID.TextChanged
			If Loading OrElse Current Is Nothing Then Return
			Current.ID = tbID.Text
		End Sub

		Private Sub tbHotKey_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles tbHotKey.PreviewKeyDown
			' Every key but Tab reaches KeyDown, Enter and Escape included, instead of the
			' dialog's OK/Cancel buttons.
			e.IsInputKey = e.KeyData <> Keys.Tab AndAlso e.KeyData <> (Keys.Shift Or Keys.Tab)
		End Sub

		Private Sub tbHotKey_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbHotKey.KeyDown
			e.Handled = True
			e.SuppressKeyPress = True
			If Current Is Nothing Then Return

			Select Case e.KeyCode
				Case Keys.ShiftKey, Keys.ControlKey, Keys.Menu
					Return ' wait for the key that goes with the modifier
				Case Keys.Back
					Current.KeyData = Keys.None ' Backspace removes the hotkey
				Case Else
					Current.KeyData = e.KeyData
			End Select

			tbHotKey.Text = Current.GetKeyDataDisplay
		End Sub

		Private Sub cbAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbAction.SelectedIndexChanged
			If Loading OrElse Current Is Nothing Then Return
			Current.MethodName = CType(cbAction.SelectedItem, ActionEntry).MethodName
			' Sets the new action's default parameters when the current ones do not fit it.
			Current.VerifyParameters()
			If Current.MethodName = "" Then Current.Parameters.Clear()
			Loading = True
			ShowParameters(Current)
			Loading = False
		End Sub

		Private Sub tbParams_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbParams.TextChanged
			If Loading OrElse Current Is Nothing Then Return
			Dim method As MethodInfo = Current.GetMethod()
			Dim params As ParameterInfo() = If(method Is Nothing, New ParameterInfo() {}, method.GetParameters())
			Current.Parameters = New ObjectList()
			If tbParams.Text = "" Then Return

			Dim lines As String() = tbParams.Lines
			For i As Integer = 0 To lines.Length - 1
				If i < params.Length Then
					Current.Parameters.Add(ToParameter(lines(i), params(i).ParameterType))
				Else
					Current.Parameters.Add(lines(i))
				End If
			Next
		End Sub

		Private Sub miNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miNew.Click
			' Of the root's class, so e.g. translated items stay translated.
			AddItem(CType(Activator.CreateInstance(TheGenericMenuItem.GetType(), New Object() {MenuType, "New"}), GenericMenuItem))
		End Sub

		Private Sub miNewFromTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miNewFromTemplate.Click
			Dim form As MenuTemplateForm = GetTemplateForm(DefaultMenu())
			If form.ShowDialog(Me) = DialogResult.OK AndAlso Not form.TheGenericMenuItem Is Nothing Then
				AddItem(form.TheGenericMenuItem)
			End If
			form.Dispose()
		End Sub

		Private Sub miDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miDelete.Click
			Dim node As TreeNode = tv.SelectedNode
			If node Is Nothing OrElse node.Parent Is Nothing Then Return ' the root stays
			Dim parent As GenericMenuItem = CType(node.Parent.Tag, GenericMenuItem)
			parent.SubItems.Remove(node.Tag)
			PopulateTreeView(parent)
		End Sub

		Private Sub miReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miReset.Click
			TheGenericMenuItem = DefaultMenu()
			PopulateTreeView()
		End Sub

		Private Sub miPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPreview.Click
			' Built without a form, so the preview's items do nothing when clicked.
			Dim menu As New ContextMenu
			GenericMenuItem.BuildMenu(menu, CType(ObjectHelp.GetClone(TheGenericMenuItem), GenericMenuItem), Nothing)
			menu.Show(tv, tv.PointToClient(Cursor.Position))
		End Sub

		Private Sub tv_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles tv.ItemDrag
			If Not CType(e.Item, TreeNode).Parent Is Nothing Then tv.DoDragDrop(e.Item, DragDropEffects.Move)
		End Sub

		Private Function GetDropTarget(ByVal e As DragEventArgs) As TreeNode
			Dim source As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
			Dim target As TreeNode = tv.GetNodeAt(tv.PointToClient(New Point(e.X, e.Y)))
			' Not onto itself or its own sub-items.
			Dim n As TreeNode = target
			While Not n Is Nothing
				If n Is source Then Return Nothing
				n = n.Parent
			End While
			Return target
		End Function

		Private Sub tv_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles tv.DragOver
			e.Effect = If(e.Data.GetDataPresent(GetType(TreeNode)) AndAlso Not GetDropTarget(e) Is Nothing, DragDropEffects.Move, DragDropEffects.None)
		End Sub

		''' <summary>
		''' Moves the dragged item before the target item, or with Ctrl to the end of the target's
		''' sub-items. Dropped on the root it always becomes a sub-item.
		''' </summary>
		Private Sub tv_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles tv.DragDrop
			If Not e.Data.GetDataPresent(GetType(TreeNode)) Then Return
			Dim target As TreeNode = GetDropTarget(e)
			If target Is Nothing Then Return
			Dim source As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
			Dim item As GenericMenuItem = CType(source.Tag, GenericMenuItem)
			CType(source.Parent.Tag, GenericMenuItem).SubItems.Remove(item)

			If (e.KeyState And 8) = 8 OrElse target.Parent Is Nothing Then ' 8 = Ctrl
				CType(target.Tag, GenericMenuItem).SubItems.Add(item)
			Else
				Dim list As ObjectList = CType(target.Parent.Tag, GenericMenuItem).SubItems
				list.Insert(list.IndexOf(target.Tag), item)
			End If
			PopulateTreeView(item)
		End Sub

		Private Sub bOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bOK.Click
			VerifyParameters(TheGenericMenuItem)
			DialogResult = DialogResult.OK
		End Sub
#End Region

	End Class
End Namespace
