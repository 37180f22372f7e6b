' Provides a form for editing AviSynth scripts, built around a text editor control. Typing drives
' a completion list and a parameter tip, and selecting a filter call fills a property grid whose
' edits rewrite that call in the script. Filter definitions come from XML files and from user
' functions found in scripts; they feed g.Filters, the highlighting keywords and three tree views.
' The nested descriptor, converter and editor classes present a Filter's Parameters to the grid,
' each as a string property. Selection changes parse the call into CurrentFilter, grid edits write
' it back through SetTextFromCurrentFilter, and BlockSelectionChanged stops that rewrite from
' re-parsing itself.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text.RegularExpressions
Imports System.Xml

Imports ICSharpCode.TextEditor
Imports ICSharpCode.TextEditor.Document

Imports DVX.AviSynth

#End Region

Public Class AviSynthEditor : Inherits Form

#Region " Properties "

    ''' <summary>
    ''' Presents a Filter to the PropertyGrid as a component whose properties are its Parameters
    ''' rather than its own CLR properties. Every ICustomTypeDescriptor member except GetProperties
    ''' and GetPropertyOwner defers to TypeDescriptor with noCustomTypeDesc set to True. That reads
    ''' this class's ordinary metadata and avoids recursing back into these overrides.
    ''' </summary>
    Public Class FilterDescriptor
        Implements ICustomTypeDescriptor

        ''' <summary>
        ''' The filter whose Parameters list is read each time the grid asks for properties;
        ''' GetProperties dereferences it, so it must be set before the descriptor is handed to the
        ''' grid.
        ''' </summary>
        Private _filter As Filter
        Property Filter() As Filter
            Get
                Return _filter
            End Get
            Set(ByVal Value As Filter)
                _filter = Value
            End Set
        End Property

        Public Sub New(ByVal f As Filter)
            Me._filter = f
        End Sub

        Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function

        Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        ''' <summary>
        ''' Returning the descriptor itself is enough because FilterPropertyDescriptor ignores the
        ''' component argument and works on its Parameter directly.
        ''' </summary>
        Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function

        ''' <summary>
        ''' Builds one string property per parameter, in Parameters order, and ignores the attribute
        ''' filter passed in. Optional parameters get brackets, so an optional 'radius' appears as
        ''' '[radius]'. The description reads like a declaration: an optional Int radius with
        ''' default 3 gives a line break followed by ' optional Int radius = 3 '.
        ''' </summary>
        Function Getproperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
            Dim pcProperties As New PropertyDescriptorCollection(Nothing)

            For Each p As Parameter In _filter.Parameters
                Dim name As String = ""

                If p.Optional Then
                    name = "[" + p.Name + "]"
                Else
                    name = p.Name
                End If

                Dim Description As String = ""

                Description &= vbCrLf
                Description &= " "
                If p.Optional Then Description &= "optional "
                Description &= p.Type.ToString
                Description &= " "
                If p.ParameterList Then Description &= "parameterlist "
                Description &= p.Name
                Description &= " "
                If Not p.Default = "" Then
                    Description &= "= "
                    Description &= p.Default
                    Description &= " "
                End If

                Dim attributes2 As New ArrayList

                ' DefaultValueAttribute gets the same default string that FilterPropertyDescriptor
                ' compares against when deciding whether a value can be reset.
                attributes2.Add(New DefaultValueAttribute(p.Default))
                attributes2.Add(New DescriptionAttribute(Description))

                ' Only one editing aid is attached, chosen in this order. An Int whose lower-cased
                ' name contains 'color' gets the color dialog, any name containing 'filename' gets
                ' the file dialog, and only then does a non-empty Items list get the drop-down
                ' converter. An Int named 'bordercolor' that also has items therefore shows the
                ' color dialog, not the list.
                If p.Type = AviSynth.Type.Int AndAlso StringHelp.Contains(p.Name.ToLower, "color") Then
                    attributes2.Add(New EditorAttribute(GetType(ColorEditor), GetType(UITypeEditor)))
                ElseIf StringHelp.Contains(p.Name.ToLower, "filename") Then
                    attributes2.Add(New EditorAttribute(GetType(SourceFilesEditor), GetType(UITypeEditor)))
                ElseIf p.Items.Count > 0 Then
                    attributes2.Add(New TypeConverterAttribute(GetType(ParameterConverter)))
                End If

                ' ArrayList.ToArray with the element type yields a typed Attribute array, which
                ' the PropertyDescriptor constructor requires.
                Dim attrib() As Attribute = DirectCast(attributes2.ToArray(GetType(Attribute)), Attribute())

                ' The display name, possibly bracketed, becomes the property name; the Parameter
                ' object itself is what the descriptor reads and writes.
                pcProperties.Add(New FilterPropertyDescriptor(name, p, attrib))
            Next

            Return pcProperties
        End Function

        ''' <summary>
        ''' The parameterless overload routes through the interface so both overloads share the
        ''' attribute-based implementation.
        ''' </summary>
        Function Getproperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
            Return CType(Me, ICustomTypeDescriptor).GetProperties(New Attribute() {})
        End Function

    End Class

    ''' <summary>
    ''' Grid editor for parameters whose name contains 'filename': opens a multi-select file dialog
    ''' seeded with the current value.
    ''' </summary>
    Public Class SourceFilesEditor
        Inherits UITypeEditor

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The outcome rests on FileName rather than on the dialog's return value. Several chosen
        ''' files are joined by StringList.JoinQuotes with commas, and one file is returned as its
        ''' path. When FileName is empty, the incoming value is kept unchanged.
        ''' </summary>
        Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim d As New OpenFileDialog
            d.Multiselect = True
            d.FileName = CType(value, String)
            d.ShowDialog()

            If d.FileName <> "" Then
                If d.FileNames.Length > 1 Then
                    Dim sc As New StringList(d.FileNames)
                    Return sc.JoinQuotes(",")
                Else
                    Return d.FileName
                End If
            End If

            Return value
        End Function

        ''' <summary>
        ''' Modal makes the grid show an ellipsis button that calls EditValue; without a context
        ''' instance the base style is used, which offers no editor button.
        ''' </summary>
        Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then Return UITypeEditorEditStyle.Modal

            Return MyBase.GetEditStyle(context)
        End Function

    End Class

    ''' <summary>
    ''' Exposes one Parameter as a read-write string property. Every member ignores the component
    ''' argument and acts on Parameter, so a descriptor is bound to one parameter of one filter
    ''' whichever object the grid passes.
    ''' </summary>
    Public Class FilterPropertyDescriptor
        Inherits PropertyDescriptor

        Private _parameter As Parameter
        Property Parameter() As Parameter
            Get
                Return _parameter
            End Get
            Set(ByVal Value As Parameter)
                _parameter = Value
            End Set
        End Property

        Public Sub New(ByVal name As String, ByVal p As Parameter, ByVal a() As Attribute)
            MyBase.New(name, a)
            Me.Parameter = p
        End Sub

        ''' <summary>
        ''' Reset is offered only when the current value differs from the parameter's default
        ''' string, compared with Equals on the value GetValue returns.
        ''' </summary>
        Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return Not GetValue(component).Equals(_parameter.Default)
        End Function

        Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return Parameter.GetType()
            End Get
        End Property

        Overloads Overrides Function GetValue(ByVal component As Object) As Object
            Return Parameter.Value
        End Function

        Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' All values are handled as strings, whatever the AviSynth type, so numeric and boolean
        ''' parameters are edited as plain text here.
        ''' </summary>
        Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Writes the default through SetValue so that resetting follows the same path as an edit;
        ''' the component argument is unused, hence Nothing.
        ''' </summary>
        Overrides Sub ResetValue(ByVal component As Object)
            SetValue(Nothing, Parameter.Default)
        End Sub

        Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Parameter.Value = CType(value, String)
        End Sub

        ''' <summary>
        ''' A value that differs from the default counts as worth serializing, which the
        ''' PropertyGrid shows in bold, so changed parameters stand out.
        ''' </summary>
        Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return Not GetValue(component).Equals(Parameter.Default)
        End Function

    End Class

    ''' <summary>
    ''' Turns a parameter's Items list into the grid's drop-down. Conversions to and from string
    ''' pass the value through unchanged, since every parameter property is a string.
    ''' </summary>
    Public Class ParameterConverter
        Inherits TypeConverter

        Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(String) Then
                Return CType(value, String)
            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Overloads Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then Return True
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Overloads Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Return value
            End If

            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        ''' <summary>
        ''' Standard values are always offered; GetStandardValuesExclusive keeps its base value, so
        ''' the grid still accepts text that is not in the list.
        ''' </summary>
        Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' The converter holds no Parameter of its own, so it reads the one behind the grid's
        ''' selected row through the shared Instance. This requires an open editor, since Instance
        ''' is cleared on close, and a selected row backed by a FilterPropertyDescriptor.
        ''' </summary>
        Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Dim p As Parameter = CType(Instance.pgParameters.SelectedGridItem.PropertyDescriptor, FilterPropertyDescriptor).Parameter
            Return New StandardValuesCollection(CType(p.Items, ICollection))
        End Function

    End Class

    ''' <summary>
    ''' Grid editor for Int parameters named like colors: converts the AviSynth '$RRGGBB' hex
    ''' notation to a Color for the dialog and back.
    ''' </summary>
    Public Class ColorEditor
        Inherits UITypeEditor

        Public Sub New()
        End Sub

        Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            ' Non-string values are returned unchanged without showing the dialog.
            If TypeOf value Is String Then
                Dim d As New ColorDialog()
                Dim c As String = CType(value, String)

                ' Anything other than '$' plus six word characters starts the dialog at black.
                ' Replacing '$' with '#' gives the '#RRGGBB' form that ColorConverter parses as
                ' HTML hex, so '$ff8000' becomes '#ff8000'.
                If Not Regex.Match(c, "^\$\w{6}$").Success Then c = "$000000"
                c = c.Replace("$", Chr(35))

                Dim conv As New ColorConverter
                d.Color = CType(conv.ConvertFrom(c), Color)
                d.FullOpen = True
                d.ShowDialog()

                ' ToArgb of an opaque color is negative, and its hex string has eight digits
                ' beginning with the alpha 'ff'; dropping the first two leaves RRGGBB. Orange
                ' 0xFFFF8000 gives 'ffff8000', then '$ff8000'. After a cancel d.Color still holds
                ' the starting color, so the value comes back in this same lower-case form, and an
                ' unparsable start comes back as '$000000'.
                Return "$" + d.Color.ToArgb.ToString("x").Substring(2)
            End If

            Return value
        End Function

        Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then Return UITypeEditorEditStyle.Modal

            Return MyBase.GetEditStyle(context)
        End Function

    End Class

#End Region

#Region " Variables "

    ''' <summary>
    ''' Set by the constructor and cleared when the form closes. ParameterConverter reaches the grid
    ''' only through it, so it reads the grid of the most recently constructed editor.
    ''' </summary>
    Public Shared Instance As AviSynthEditor

    Private mMacros As MacrosForm
    ''' <summary>
    ''' Non-Nothing while the completion list is open; the key handlers test this field rather than
    ''' the form's visibility.
    ''' </summary>
    Public mFormCompletion As CodeCompletionForm
    ''' <summary>
    ''' The current parameter tip. As with the completion list, Nothing means no tip is shown, and
    ''' InvokeParameterInfo opens a new tip only in that state.
    ''' </summary>
    Private mFormParameterInfo As TipForm
    ''' <summary>
    ''' Set around programmatic pastes so that TextArea_SelectionChanged does not re-parse the
    ''' selection into the grid while the script is being rewritten.
    ''' </summary>
    Private BlockSelectionChanged As Boolean
    ''' <summary>
    ''' The filter the tip describes; TextArea_KeyUp closes the tip once the current line no longer
    ''' contains this filter's name followed by '('.
    ''' </summary>
    Public ParameterInfoFilter As Filter
    ''' <summary>
    ''' The Filter object currently shown in the grid; SetTextFromCurrentFilter rebuilds the
    ''' selected call from its parameter values.
    ''' </summary>
    Public CurrentFilter As Filter
    ''' <summary>
    ''' Concatenation of every import path already scanned for user functions, so each imported file
    ''' is read once per editor.
    ''' </summary>
    Private AlreadyProcessed As String

    ''' <summary>
    ''' Maps each built MenuItem to the GenericMenuItem it was built from; UpdateMenu looks up IDs
    ''' here to find the items the form needs.
    ''' </summary>
    Private GenericMenuItems As Hashtable
    ''' <summary>
    ''' These menu item fields stay Nothing when the configured menu lacks that entry, which is why
    ''' each use checks for Nothing first.
    ''' </summary>
    Private miCut As MenuItem
    Private miCopy As MenuItem
    Private miStayOnTop As MenuItem
    Public miCreditsScript As MenuItem
    Public miMovieScript As MenuItem

#End Region

#Region " Init "

    ''' <summary>
    ''' The order of steps matters. The menu must exist before UpdateMenu finds its items, and
    ''' filters must be loaded before their names become keywords and before the tree view is
    ''' filled. The script text is loaded last, after the text area handlers are attached.
    ''' </summary>
    Sub New()
        InitializeComponent()
        ' The saved size is restored below; scaling it again to another system font (Mono) would
        ' grow the window at each opening.
        AutoScale = False

        ' Published early because ParameterConverter reads the grid through Instance.
        Instance = Me

        ControlTranslationProvider.Translate()
        MenuItemTranslationProvider.Translate()
        ToolBarButtonTranslationProvider.Translate()

        ' Builds the main menu from the saved description and returns the item map; UpdateMenu
        ' then picks out the items this form updates by their IDs.
        GenericMenuItems = VBLib.MenuSpace.GenericMenuItem.BuildMenu(MainMenu, s.MainMenuAviSynthEditor, Me)
        UpdateMenu()

        ' Marks the movie script as the one shown, matching the SetText(p.AVS) that ends the
        ' constructor.
        If Not miMovieScript Is Nothing Then miMovieScript.Checked = True
        If Not miStayOnTop Is Nothing Then
            If s.AviSynthStayOnTop Then miStayOnTop.PerformClick()
        End If

        dcFilters.Text = Res("Filters")
        dcParameters.Text = Res("Parameters")
        dcProfiles.Text = Res("Profiles")

        bFilterPreview.Anchor = AnchorStyles.Bottom
        bFilterHelp.Anchor = AnchorStyles.Bottom
        cbGridObjects.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        pgParameters.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        tvFilters.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        tbNameProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lbProfiles.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        bLoadProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        bSaveProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        bSaveSelectionProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        bPasteProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        bDeleteProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        tbPreviewProfile.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom

        ' Position and size are restored after the anchors are set, so the anchored controls
        ' follow the restored size.
        s.WindowPositions.Restore(Me, WindowPositions.Mode.Position Or WindowPositions.Mode.Size)

        ' The completion list, the parameter tip and the copy and cut states are driven from these
        ' text area events rather than from the form's own key events.
        AddHandler te.ActiveTextAreaControl.TextArea.KeyDown, AddressOf TextArea_KeyDown
        AddHandler te.ActiveTextAreaControl.TextArea.KeyPress, AddressOf TextArea_KeyPress
        AddHandler te.ActiveTextAreaControl.TextArea.KeyUp, AddressOf TextArea_KeyUp
        AddHandler te.ActiveTextAreaControl.TextArea.SelectionManager.SelectionChanged, AddressOf TextArea_SelectionChanged
        AddHandler te.ActiveTextAreaControl.TextArea.KeyEventHandler, AddressOf TextArea_KeyEventHandler
        AddHandler te.ActiveTextAreaControl.TextArea.MouseDown, AddressOf TextArea_MouseDown

        ' Every document change is copied into the script slot chosen by the script menu items;
        ' see DocumentChanged.
        AddHandler te.Document.DocumentChanged, AddressOf DocumentChanged

        dp_DockPanel.SelectedTab = dcFilters
        bFilterPreview.Height = 24
        bFilterHelp.Height = 24
        lbProfiles.Items.AddRange(s.AviSynthProfiles.ToArray)

        ' Reads the filter definitions only when g.Filters is still empty, so a reopened editor
        ' reuses the list already loaded.
        LoadFilters(False)

        ' The syntax definition is looked up by the name 'AviSynth' among the mode files in the
        ' application folder; the casts below assume it resolved to a DefaultHighlightingStrategy.
        Dim hlm As New HighlightingManager
        hlm.AddSyntaxModeFileProvider(New FileSyntaxModeProvider(Application.StartupPath))
        te.Document.HighlightingStrategy = hlm.FindHighlighter("AviSynth")

        Dim dhs As DefaultHighlightingStrategy = CType(te.Document.HighlightingStrategy, DefaultHighlightingStrategy)
        ' Keywords go into the first rule set; each filter name is coloured blue, the same colour
        ' AddKeyword later uses for user functions.
        Dim hrs As HighlightRuleSet = CType(dhs.Rules(0), HighlightRuleSet)

        Dim fi As Integer
        For fi = 0 To g.Filters.Count - 1
            hrs.KeyWords(g.Filters(fi).Name) = New HighlightColor(Color.Blue, False, False)
        Next

        ' Clicking the saved view item fills the filter tree with the matching node array and
        ' records the choice again.
        cmTreeView.MenuItems(s.AviSynthFilterViewMenu).PerformClick()

        te.ShowEOLMarkers = False
        te.ShowSpaces = False
        te.ShowVRuler = False
        te.AllowDrop = True

        ' The editor sits one pixel in from the top and two from the left of pEditor and is sized
        ' to fill the rest.
        te.Left = 2
        te.Top = 1
        te.Width = pEditor.Width - 2
        te.Height = pEditor.Height - 1
        te.Focus()

        SetText(p.AVS)
    End Sub

#End Region

    ''' <summary>
    ''' Loads the script of the profile whose name equals the clicked item's text; with duplicate
    ''' names the last match wins, because each SetText replaces the whole text.
    ''' </summary>
    Sub ContextMenuProfiles_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim mi As MenuItem = CType(sender, MenuItem)

        For Each Profile As AviSynthProfile In s.AviSynthProfiles
            If Profile.Name = mi.Text Then SetText(Profile.Script)
        Next
    End Sub

#Region " Filters "

    ''' <summary>
    ''' Help pages are keyed differently for the two kinds of filter. Core filters use their own
    ''' Helpfile, so a Core filter with Helpfile 'Blur' opens 'AviSynth/CoreFilters/Blur.htm'. Other
    ''' filters use the plugin name, so every filter of a plugin shares one page.
    ''' </summary>
    Private Sub ShowFilterHelp(ByVal fi As Filter)
        If fi Is Nothing Then Exit Sub

        If fi.Plugin.Name <> "Core" Then
            g.ShowHelp("AviSynth/ExternalFilters/" + fi.Plugin.Name + ".htm")
        Else
            g.ShowHelp("AviSynth/CoreFilters/" + fi.Helpfile + ".htm")
        End If
    End Sub

    ''' <summary>
    ''' Finds the plugin owning a filter whose name equals the selected text cut before its first
    ''' '('. The match is case-sensitive and the first plugin found wins; with no match the loops
    ''' end and the function returns Nothing.
    ''' </summary>
    Private Function GetPlugin() As Plugin
        Dim s As String = GetSelectedText()

        If StringHelp.Contains(s, "(") Then s = StringHelp.GetLeft(s, "(")

        For Each plugin As Plugin In g.Plugins
            For Each f As Filter In plugin.Filters
                If f.Name = s Then Return plugin
            Next
        Next
    End Function

#End Region

#Region " RTB "

    Private Sub miCutContext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miCutContext.Click
        CutSelection()
    End Sub

    Private Sub miCopyContext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miCopyContext.Click
        CopySelection()
    End Sub

    Private Sub miPasteContext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPasteContext.Click
        PasteSelection()
    End Sub

#End Region

#Region " CodeCompletion "

    ''' <summary>
    ''' The offset used as the insertion point throughout: the start of the first selection, or the
    ''' caret offset when nothing is selected. Most text scanning in this form walks backwards from
    ''' this offset.
    ''' </summary>
    Public Function GetSelectionStart() As Integer
        Dim selection As ISelection
        Dim selectionCollection As SelectionManager = te.ActiveTextAreaControl.SelectionManager

        If selectionCollection.SelectionCollection.Count = 0 Then
            Return te.ActiveTextAreaControl.TextArea.Caret.Offset
        End If

        selection = selectionCollection.SelectionCollection(0)

        Return selection.Offset
    End Function

    ''' <summary>
    ''' Activate and te.Focus return the focus to the editor's text (Mono's Show focuses the new
    ''' form and its Activate leaves the focus there), so typing continues in the editor while the
    ''' list is shown.
    ''' </summary>
    Private Sub ShowCodeCompletion(ByVal offset As Integer)
        ' Any open list is closed first, so at most one list form exists.
        CloseCodeCompletion()
        mFormCompletion = New CodeCompletionForm
        mFormCompletion.Owner = Me

        ' The list is placed below the caret's line in screen coordinates; offset nudges it right
        ' by that many pixels, for example 7 when opened after a period.
        Dim Point As Point = GetCompletionPosition(te.ActiveTextAreaControl.TextArea.Caret.Position)

        If offset <> 0 Then
            mFormCompletion.Left = Point.X + offset
        Else
            mFormCompletion.Left = Point.X
        End If

        mFormCompletion.Top = Point.Y + te.Font.Height
        mFormCompletion.Refresh()
        mFormCompletion.Show()
        ' Input is set after Show and seeded with the word already typed before the caret, so the
        ' list starts filtered to it.
        mFormCompletion.Input = GetCodeCompletionInputInit()
        mFormCompletion.SelectItem()

        Activate()
        te.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the field is what marks the list as closed for the key handlers; errors from
    ''' closing or disposing are ignored.
    ''' </summary>
    Sub CloseCodeCompletion()
        If Not mFormCompletion Is Nothing Then
            Try
                mFormCompletion.Close()
                mFormCompletion.Dispose()
                mFormCompletion = Nothing
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The popups are placed in screen coordinates, so moving the form would leave them away from
    ''' the text; both are closed instead.
    ''' </summary>
    Private Sub AVS_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LocationChanged
        CloseCodeCompletion()
        CloseParameterInfo()
    End Sub

    Private Function CodeCompletionIsActive() As Boolean
        Try
            mFormCompletion.Show()
            Return True
        Catch
            Return False
        End Try
    End Function

#End Region

#Region " Profiles "

    ''' <summary>
    ''' Loading replaces the whole script with the profile's text, whereas bnPasteProfile_Click
    ''' inserts it at the selection.
    ''' </summary>
    Private Sub bLoadProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bLoadProfile.Click
        If Not lbProfiles.SelectedItem Is Nothing Then
            SetText(CType(lbProfiles.SelectedItem, AviSynthProfile).Script)
            te.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saving needs both a name and a non-empty script. A list entry whose displayed text equals
    ''' the name is removed first, so saving under a used name replaces that profile instead of
    ''' adding a duplicate.
    ''' </summary>
    Private Sub bSaveProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSaveProfile.Click
        If tbNameProfile.Text <> "" AndAlso te.Document.TextContent <> "" Then
            Dim name As String = tbNameProfile.Text
            If lbProfiles.FindStringExact(name) > -1 Then lbProfiles.Items.RemoveAt(lbProfiles.FindStringExact(name))
            ListBoxHelp.AddAndSelect(lbProfiles, New AviSynthProfile(name, te.Document.TextContent))
        End If
        te.Focus()
    End Sub

    ''' <summary>
    ''' Same as saving, but stores only the selected text as the profile's script.
    ''' </summary>
    Private Sub bSaveSelectionProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSaveSelectionProfile.Click
        If tbNameProfile.Text <> "" AndAlso GetSelectedText() <> "" Then
            Dim name As String = tbNameProfile.Text
            If lbProfiles.FindStringExact(name) > -1 Then lbProfiles.Items.RemoveAt(lbProfiles.FindStringExact(name))
            ListBoxHelp.AddAndSelect(lbProfiles, New AviSynthProfile(name, GetSelectedText))
        End If
        te.Focus()
    End Sub

    ''' <summary>
    ''' Inserts the profile at the selection and leaves the inserted text selected; if that text is
    ''' a single filter call, the selection change loads it into the parameter grid.
    ''' </summary>
    Private Sub bnPasteProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bPasteProfile.Click
        If Not lbProfiles.SelectedItem Is Nothing Then PasteAndSelect(CType(lbProfiles.SelectedItem, AviSynthProfile).Script)
        te.Focus()
    End Sub

    Private Sub bDeleteProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bDeleteProfile.Click
        ListBoxHelp.DeleteSelectedItem(lbProfiles)
        te.Focus()
    End Sub

    ''' <summary>
    ''' Both save buttons stay disabled until a name is typed.
    ''' </summary>
    Private Sub tbNameProfile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNameProfile.TextChanged
        bSaveProfile.Enabled = tbNameProfile.Text <> ""
        bSaveSelectionProfile.Enabled = tbNameProfile.Text <> ""
    End Sub

    Private Sub lbProfiles_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbProfiles.DoubleClick
        bLoadProfile.PerformClick()
    End Sub

    ''' <summary>
    ''' Selecting a profile copies its name into the name box, so saving again overwrites it. With
    ''' no selection the cast gives Nothing, reading Script throws, and the Catch clears the
    ''' preview.
    ''' </summary>
    Private Sub lbProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbProfiles.SelectedIndexChanged
        tbNameProfile.Text = lbProfiles.Text
        bDeleteProfile.Enabled = lbProfiles.SelectedIndex > -1
        bLoadProfile.Enabled = lbProfiles.SelectedIndex > -1
        bPasteProfile.Enabled = lbProfiles.SelectedIndex > -1

        Try
            tbPreviewProfile.Text = StringHelp.FixBreak(CType(lbProfiles.SelectedItem, AviSynthProfile).Script)
        Catch
            tbPreviewProfile.Text = ""
        End Try
    End Sub

#End Region

#Region " List "

    ''' <summary>
    ''' Selects the node under the pointer on any button release, so the context menu acts on the
    ''' node that was right-clicked; releasing over empty space clears the selection.
    ''' </summary>
    Private Sub tvFilters_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFilters.MouseUp
        Dim Point As New Point(e.X, e.Y)
        Dim Node As TreeNode = tvFilters.GetNodeAt(Point)

        tvFilters.SelectedNode = Node
    End Sub

    ''' <summary>
    ''' Inserts a call template for the chosen filter at the selection. Category nodes carry no
    ''' Filter in Tag and are ignored.
    ''' </summary>
    Private Sub tvFilters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFilters.DoubleClick
        If tvFilters.SelectedNode Is Nothing Then Exit Sub
        Dim Filter As Filter = CType(tvFilters.SelectedNode.Tag, Filter)
        If Filter Is Nothing Then Exit Sub

        Dim FilterList As FilterCollection = GetOverloads(Filter)

        ' The overload chosen in the tree is remembered by its index among same-named filters, so
        ' the grid and the parameter tip later default to it.
        If FilterList.Count > 1 Then
            OOP.s.LastOverloadedFilter(Filter.Name) = FilterList.IndexOf(Filter)
        End If

        Dim s As String = GetFilterString(Filter)

        ' At the very end of the document a line break is appended, so the next insertion starts
        ' on a new line.
        If te.Document.TextContent.Length = GetSelectionStart() Then
            s += vbCrLf
        End If

        ' The flag keeps the paste's selection change from reloading the grid; it is cleared after
        ' focus returns to the editor.
        BlockSelectionChanged = True
        Paste(s)
        te.Focus()
        BlockSelectionChanged = False
    End Sub

    ''' <summary>
    ''' Builds a call holding only the required parameters, each shown as its default or, lacking
    ''' one, as its name. String defaults are quoted, but a string without a default shows its bare
    ''' name. For a filter MyFilter with required clip 'clip', int 'left' with default 0 and int
    ''' 'top' without default, the result is 'MyFilter(clip,0,top)'.
    ''' </summary>
    Private Function GetFilterString(ByVal filter As Filter) As String
        If filter Is Nothing Then Return ""

        Dim txt As String = filter.Name + "("
        Dim p As Parameter

        For Each p In filter.Parameters
            If Not p.Optional Then
                Select Case p.Type
                    Case AviSynth.Type.String
                        Dim defaultText As String = p.Default

                        If defaultText = "" Then
                            txt += p.Name + ","
                        Else
                            txt += Chr(34) + defaultText + Chr(34) + ","
                        End If
                    Case Else
                        Dim defaultText As String = p.Default

                        If defaultText = "" Then
                            defaultText = p.Name
                        End If

                        txt += defaultText + ","
                End Select
            End If
        Next

        ' Only the comma after the last argument needs removing; with no required parameters the
        ' text is just 'Name(' and becomes 'Name()'.
        txt = txt.TrimEnd(","c)
        txt += ")"

        Return txt
    End Function

    ''' <summary>
    ''' Converts a line/column position to the screen point at the top-left of that character. Y is
    ''' the zero-based line index times the font height, minus the vertical scroll and one pixel,
    ''' plus the view's offset: line index 3 with a 14-pixel font, no scroll and no offset gives
    ''' 3*14 - 0 - 1 + 0 = 41.
    ''' </summary>
    Private Function GetCompletionPosition(ByVal lineColumnPos As Point) As Point
        Dim textArea As TextArea = te.ActiveTextAreaControl.TextArea
        Dim pos As Point

        Dim curXPos As Integer = textArea.TextView.GetDrawingXPos(textArea.Caret.Position.Y, lineColumnPos.X)

        pos.X = curXPos + textArea.TextView.DrawingPosition.X
        pos.Y = (lineColumnPos.Y * textArea.TextView.FontHeight) - textArea.VirtualTop.Y - 1 + textArea.TextView.DrawingPosition.Y

        Return te.PointToScreen(pos)
    End Function

    ''' <summary>
    ''' Collects names assigned on each line as candidate clips, in first-seen order. Spaces are
    ''' removed and the part before '=' is taken; lines are skipped when that part contains '(' or
    ''' when the value starts with a quote. 'src = AviSource("a.avi")' yields 'src', while 'title =
    ''' "Intro"' yields nothing.
    ''' </summary>
    Function GetClips() As String()
        Dim l As New StringList

        For Each s As String In Split(te.Document.TextContent, vbCrLf)
            s = s.Replace(" ", "")
            Dim clip As String = StringHelp.GetLeft(s, "=")

            If clip <> "" Then
                If Not StringHelp.Contains(clip, "(") AndAlso Not l.Contains(clip) AndAlso Not StringHelp.Contains(s, (clip + "=" + Chr(34))) Then
                    l.Add(clip)
                End If
            End If
        Next

        Return l.ToArray
    End Function

    ''' <summary>
    ''' Like GetClips but keeps string assignments too, so 'title = "Intro"' yields 'title';
    ''' SetTextFromCurrentFilter uses these names to leave variable references unquoted.
    ''' </summary>
    Function GetVariables() As String()
        Dim l As New StringList

        For Each s As String In Split(te.Document.TextContent, vbCrLf)
            s = s.Replace(" ", "")
            Dim variable As String = StringHelp.GetLeft(s, "=")

            If variable <> "" Then
                If Not StringHelp.Contains(variable, "(") AndAlso Not l.Contains(variable) Then
                    l.Add(variable)
                End If
            End If
        Next

        Return l.ToArray
    End Function

    ''' <summary>
    ''' Maps a selection that is exactly one filter call to its filter. The selection must end with
    ''' ')' and the text before its last '(' must hold no parentheses or spaces: 'Blur(1.0)' gives
    ''' 'Blur', while 'x = Blur(1.0)' and 'Blur(Foo(1))' give Nothing. Matching ignores case and
    ''' returns the first of any overloads.
    ''' </summary>
    Private Function GetFilterParametersIncluded() As Filter
        Dim s As String = GetSelectedText()

        If s = "" Then Return Nothing
        If Not s.EndsWith(")") Then Return Nothing

        Dim filterName As String = StringHelp.GetLeftLast(s, "(")
        If filterName = "" Then Return Nothing
        If StringHelp.Contains(filterName, "(") Then Return Nothing
        If StringHelp.Contains(filterName, ")") Then Return Nothing
        If StringHelp.Contains(filterName, " ") Then Return Nothing

        For Each f As Filter In g.Filters
            If f.Name.ToLower = filterName.ToLower Then Return f
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the filter named by the word around the selection or caret. The start moves left one
    ''' character at a time while the text stays all word characters, then the end moves right the
    ''' same way; running off either end of the document throws, and the Catch ends that loop.
    ''' </summary>
    Private Function GetFilterFromSelectedText() As Filter
        Dim start As Integer = GetSelectionStart
        Dim selected As String = GetSelectedText()
        Dim calc As Integer = start + selected.Length
        Dim s, res As String

        res = selected

        Try
            Do
                start -= 1
                s = te.Document.TextContent.Substring(start, calc - start)

                If Regex.Match(s, "^\w+$").Success Then
                    res = s
                Else
                    Exit Do
                End If
            Loop
        Catch ex As Exception
        End Try

        ' The left loop stops one character before the word, so this steps back onto it. In 'x =
        ' Blur(1)' with the caret at offset 6, the left loop takes 'l' and 'Bl' and stops on '
        ' Bl'; the right loop then grows 'Blu' and 'Blur' and stops at 'Blur(', giving 'Blur'.
        start += 1

        Try
            Do
                calc += 1
                s = te.Document.TextContent.Substring(start, calc - start)

                If Regex.Match(s, "^\w+$").Success Then
                    res = s
                Else
                    Exit Do
                End If
            Loop
        Catch ex As Exception
        End Try

        ' The name comparison ignores case, and the first filter with that name is returned.
        For Each f As Filter In g.Filters
            If f.Name.ToLower = res.ToLower Then
                Return f
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Enter on the tree inserts the selected filter just as a double click does; the sender and
    ''' arguments are not used.
    ''' </summary>
    Private Sub tvFilters_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvFilters.KeyUp
        If e.KeyCode = Keys.Enter Then tvFilters_DoubleClick(Nothing, Nothing)
    End Sub

#End Region

#Region " ParameterInfo "

    ''' <summary>
    ''' ParameterInfoFilter is updated before the old tip is closed, so it names the filter of the
    ''' newest tip. The tip sits 5 pixels right of the given point and one font height lower, under
    ''' the line.
    ''' </summary>
    Private Sub ShowParameterInfo(ByVal f As Filter, ByVal position As Point)
        ParameterInfoFilter = f
        CloseParameterInfo()
        mFormParameterInfo = New TipForm
        mFormParameterInfo.Owner = Me
        mFormParameterInfo.Left = position.X + 5
        mFormParameterInfo.Top = position.Y + te.Font.Height
        mFormParameterInfo.lText.Text = GetParameterText(f)
        mFormParameterInfo.AdjustSize()
        mFormParameterInfo.Show()
        Activate()
        te.Focus()
    End Sub

    Private Sub rtb_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CloseCodeCompletion()
    End Sub

    ''' <summary>
    ''' Sends Ctrl+/ through ExecuteDialogKey, the same keystroke CommentSelection uses, so the
    ''' context menu and the toolbar comment the same way.
    ''' </summary>
    Private Sub miCommentContext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miCommentContext.Click
        te.ActiveTextAreaControl.TextArea.ExecuteDialogKey(Keys.Control Or Keys.OemQuestion)
    End Sub

    ''' <summary>
    ''' The caret is moved to the selection start first, so it stays where the removed text began.
    ''' </summary>
    Private Sub RemoveSelectedText()
        SetCaretPosition(GetSelectionStart)
        te.ActiveTextAreaControl.TextArea.SelectionManager.RemoveSelectedText()
    End Sub

    ''' <summary>
    ''' Converts a document offset to the line/column position the caret needs, then repaints.
    ''' </summary>
    Private Sub SetCaretPosition(ByVal offset As Integer)
        te.ActiveTextAreaControl.TextArea.Caret.Position = te.Document.OffsetToPosition(offset)
        te.ActiveTextAreaControl.TextArea.Invalidate()
    End Sub

#End Region

#Region " Parameter Grid "

    ''' <summary>
    ''' The help target is the selected filter call, resolved to its last-used overload. When no
    ''' call is selected GetOverloads receives Nothing, the resulting exception is swallowed and no
    ''' help opens.
    ''' </summary>
    Private Sub bFilterHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bFilterHelp.Click
        Try
            ShowFilterHelp(GetLastFilter(GetOverloads(GetFilterParametersIncluded)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Splits the grid's width between the two buttons with a gap: a 200-pixel grid gives two
    ''' 98-pixel buttons, the second starting 102 pixels from the grid's left edge.
    ''' </summary>
    Private Sub dp_DockPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dp_DockPanel.Resize
        bFilterPreview.Left = pgParameters.Left
        bFilterPreview.Width = CInt(pgParameters.Width / 2 - 2)
        bFilterHelp.Left = pgParameters.Left + bFilterPreview.Width + 4
        bFilterHelp.Width = bFilterPreview.Width
    End Sub

    ''' <summary>
    ''' Previews the selected filter call in context. Everything up to the end of the selection is
    ''' kept, and the last line is reduced so that the selected expression ends the script. Macros
    ''' are then solved and the text is written to '&lt;name&gt;_Temp.avs' in p.Source's folder,
    ''' which the preview opens.
    ''' </summary>
    Private Sub bFilterPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bFilterPreview.Click
        Dim s As String = StringHelp.GetLeft(te.Document.TextContent, GetSelectionStart + GetSelectedText.Length)
        ' Trailing line feeds are trimmed so that, after splitting, the last element is the
        ' selection's own line.
        s = s.TrimEnd(Chr(10))

        Dim s2 As String() = Split(s, Chr(10))
        Dim line As String = s2(s2.Length - 1)

        Dim lineBegin As String = StringHelp.GetLeft(line, "=")

        ' An assignment such as 'b = a.Blur(1)' loses its target and keeps ' a.Blur(1)', so the
        ' filtered clip becomes the script's last expression rather than being stored in a
        ' variable. A left side containing '(' is not taken as an assignment, and such a line is
        ' kept whole.
        If lineBegin <> "" AndAlso Not StringHelp.Contains(lineBegin, "(") Then
            line = StringHelp.GetRight(line, "=")
        End If

        Dim lineLeftLast As String = StringHelp.GetLeftLast(line, GetSelectedText)

        ' When the selection is joined to earlier clips with '+', as in 'a + Blur(1)', only the
        ' selected call is kept, so the preview shows that piece alone.
        If lineLeftLast.EndsWith("+") OrElse lineLeftLast.EndsWith("+ ") Then
            line = GetSelectedText()
        End If

        s2(s2.Length - 1) = line
        s = StringHelp.Join(s2, Chr(10))

        s = g.SolveMacros(s)

        StringHelp.ToFile(Filepath.GetDir(p.Source) + p.Name + "_Temp.avs", s)

        If p.SourceRate <> 25 Then Target.Compare = ""
        Target.Infos()

        Dim pf As New PreviewForm(Filepath.GetDir(p.Source) + p.Name + "_Temp.avs")
        pf.Owner = Me
        pf.Show()
    End Sub

#End Region

#Region " Menu "

    ''' <summary>
    ''' Clearing first detaches the nodes of the view shown before; the node arrays are kept and
    ''' added again on a later switch.
    ''' </summary>
    Private Sub PopulateFilters(ByVal filters() As TreeNode)
        tvFilters.Nodes.Clear()
        tvFilters.BeginUpdate()
        tvFilters.Nodes.AddRange(filters)
        tvFilters.ImageList = il16
        tvFilters.EndUpdate()
    End Sub

    ''' <summary>
    ''' Each view item checks itself, fills the tree and stores its radio index in
    ''' s.AviSynthFilterViewMenu, which the constructor and the reload paths click again to restore
    ''' the view.
    ''' </summary>
    Private Sub miViewAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miViewAll.Click
        MenuHelp.Check(CType(sender, MenuItem))
        PopulateFilters(g.FilterTreeNodesAll)
        s.AviSynthFilterViewMenu = MenuHelp.GetIndexOfCheckedRadioSubItem(cmTreeView)
    End Sub

    Private Sub miViewByCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miViewByCategory.Click
        MenuHelp.Check(CType(sender, MenuItem))
        PopulateFilters(g.FilterTreeNodesByCategory)
        s.AviSynthFilterViewMenu = MenuHelp.GetIndexOfCheckedRadioSubItem(cmTreeView)
    End Sub

    Private Sub miViewByPlugin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miViewByPlugin.Click
        MenuHelp.Check(CType(sender, MenuItem))
        PopulateFilters(g.FilterTreeNodesByPlugin)
        s.AviSynthFilterViewMenu = MenuHelp.GetIndexOfCheckedRadioSubItem(cmTreeView)
    End Sub

    ''' <summary>
    ''' Opens help for the selected tree node. With no node selected the exception is swallowed, and
    ''' a category node's empty Tag makes ShowFilterHelp return at once.
    ''' </summary>
    Private Sub miTreeViewHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miTreeViewHelp.Click
        Try
            Dim tn As TreeNode = tvFilters.SelectedNode
            Dim f As Filter = CType(tn.Tag, Filter)

            ShowFilterHelp(f)
        Catch
        End Try
    End Sub

#End Region

#Region " CodeEditor "

    ''' <summary>
    ''' Clearing the field marks the tip as closed, which lets InvokeParameterInfo open a new one.
    ''' </summary>
    Sub CloseParameterInfo()
        If Not mFormParameterInfo Is Nothing Then
            Try
                mFormParameterInfo.Close()
                mFormParameterInfo.Dispose()
                mFormParameterInfo = Nothing
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Any click in the text closes both popups, since they describe the caret's old position.
    ''' </summary>
    Private Sub TextArea_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        CloseCodeCompletion()
        CloseParameterInfo()
    End Sub

    ''' <summary>
    ''' Adds one name to the first rule set of the highlighting, the same set the constructor fills
    ''' with all filter names.
    ''' </summary>
    Private Sub AddKeyword(ByVal s As String)
        Dim dhs As DefaultHighlightingStrategy = CType(te.Document.HighlightingStrategy, DefaultHighlightingStrategy)
        Dim hrs As HighlightRuleSet = CType(dhs.Rules(0), HighlightRuleSet)

        hrs.KeyWords(s) = New HighlightColor(Color.Blue, False, False)
    End Sub

    ''' <summary>
    ''' Shows the tip when the caret is inside an unclosed filter call on the current line. It
    ''' examines the last i characters before the caret for i = 0, 1, 2 and so on, giving up once a
    ''' line feed or ')' appears. Once a '(' is included, it looks for filters whose name plus '('
    ''' starts that text.
    ''' </summary>
    Private Sub InvokeParameterInfo()
        If Not mFormParameterInfo Is Nothing Then Exit Sub

        Dim text As String = ""
        Dim i As Integer
        Dim offset As Integer
        Dim fc As FilterCollection = Nothing

        Dim start As Integer = GetSelectionStart()

        For i = 0 To start
            text = te.Document.TextContent.Substring(start - i, 0 + i)

            If StringHelp.Contains(text, Chr(10)) OrElse StringHelp.Contains(text, ")") Then
                text = text.Substring(1)
                Exit Sub
            End If

            If StringHelp.Contains(text, "(") Then
                Dim f2 As Integer
                For f2 = 0 To g.Filters.Count - 1
                    ' Matches ignore case and are collected so that overloads go through
                    ' GetLastFilter; offset records the length of the text that matched.
                    If text.ToLower.StartsWith(g.Filters(f2).Name.ToLower + "(") Then
                        If fc Is Nothing Then fc = New FilterCollection
                        fc.Add(g.Filters(f2))
                        offset = i
                    End If
                Next

                If Not fc Is Nothing Then
                    Dim f As Filter = GetLastFilter(fc)
                    ' start2 is the offset just after the '(': with the caret at 20 and 'Blur(1,'
                    ' matched (offset 7), it is 20 - 7 + 5 = 18.
                    Dim start2 As Integer = start - offset + (f.Name.ToLower + "(").Length
                    Dim lineColumn As Point = te.Document.OffsetToPosition(start2)
                    Dim lc As Point = GetCompletionPosition(lineColumn)
                    ShowParameterInfo(f, lc)
                    mFormParameterInfo.Left -= 7
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares f for the grid: fills each parameter's drop-down items, resets every value to its
    ''' default, then assigns values parsed from the selected call. Items are added only when
    ''' missing, so repeated selections do not duplicate entries.
    ''' </summary>
    Private Sub SetParametersFromSelection(ByVal f As Filter)
        Dim p As Parameter
        Dim i As Integer

        For i = 0 To f.Parameters.Count - 1
            p = f.Parameters(i)

            ' Clip parameters offer the clip variables assigned in the script; bool parameters
            ' offer 'true' and 'false'.
            If p.Type = AviSynth.Type.Clip Then
                For Each clip As String In GetClips
                    AddItem(p, clip)
                Next
            ElseIf p.Type = AviSynth.Type.Bool Then
                AddItem(p, "true")
                AddItem(p, "false")
            ElseIf p.Type = AviSynth.Type.Int Then
                ' A numeric range becomes an item list when Max exceeds Min, with a zero Step
                ' treated as 1: Min 0, Max 2 and Step 0.5 list 0, 0.5, 1, 1.5 and 2. Float items
                ' use the invariant culture, so the decimal separator is '.' whatever the locale.
                If p.Max - p.Min > 0 Then
                    Dim value As Double = p.Step
                    If value = 0 Then value = 1
                    Dim v2 As Double

                    For v2 = p.Min To p.Max Step value
                        AddItem(p, v2.ToString())
                    Next
                End If
            ElseIf p.Type = AviSynth.Type.Float Then
                If p.Max - p.Min > 0 Then
                    Dim value As Double = p.Step
                    If value = 0 Then value = 1
                    Dim v2 As Double

                    For v2 = p.Min To p.Max Step value
                        AddItem(p, v2.ToString(System.Globalization.NumberFormatInfo.InvariantInfo))
                    Next
                End If
            End If

            ' Values are reset before parsing, so parameters absent from the call show their
            ' defaults.
            p.Value = p.Default
        Next

        ' The arguments are the text between the first '(' and the following ')', split on commas.
        Dim parametersString As String = StringHelp.GetLeft(StringHelp.GetRight(GetSelectedText, "("), ")")
        Dim s As String() = Split(parametersString, ",")
        Dim offset As Integer

        ' When the first parameter is an optional clip, positional arguments start at the second
        ' parameter, as in a call where the clip is implied. A first argument naming a known clip
        ' puts the mapping back at the first parameter. For optional clip c and float amount,
        ' 'Blur(1.5)' sets amount to 1.5, while 'Blur(src,1.5)', with src assigned in the script,
        ' sets c to src and amount to 1.5.
        If f.Parameters.Count > 0 AndAlso f.Parameters(0).Type = AviSynth.Type.Clip AndAlso f.Parameters(0).Optional Then offset = 1
        If Array.IndexOf(GetClips, s(0)) > -1 Then offset = 0

        ' An empty argument list leaves every parameter at its default.
        If s(0) <> "" Then
            Dim i2 As Integer

            For i2 = 0 To s.Length - 1
                ' A 'name=value' argument is matched to a parameter by name, ignoring case and
                ' surrounding spaces; positional arguments past the last parameter are dropped.
                ' Quotes and spaces are trimmed from values, so '"abc"' is stored as abc.
                If StringHelp.Contains(s(i2), "=") Then
                    Dim i3 As Integer
                    For i3 = 0 To f.Parameters.Count - 1
                        p = f.Parameters(i3)
                        If p.Name.ToLower = StringHelp.GetLeft(s(i2), "=").Trim(" "c).ToLower Then p.Value = StringHelp.GetRight(s(i2), "=").Trim(Chr(34), " "c)
                    Next
                ElseIf i2 + offset < f.Parameters.Count Then
                    p = f.Parameters(i2 + offset)
                    p.Value = s(i2).Trim(Chr(34), " "c)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Items persist on the Parameter between calls, so duplicates are filtered out here.
    ''' </summary>
    Private Sub AddItem(ByVal p As Parameter, ByVal item As String)
        If Not p.Items.Contains(item) Then p.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Collects every filter sharing f's name, ignoring case, in g.Filters order; the index within
    ''' this list is what LastOverloadedFilter stores. f itself must not be Nothing.
    ''' </summary>
    Private Function GetOverloads(ByVal f As Filter) As FilterCollection
        Dim fc As New FilterCollection
        Dim i As Integer

        For i = 0 To g.Filters.Count - 1
            If f.Name.ToLower = g.Filters(i).Name.ToLower Then
                fc.Add(g.Filters(i))
            End If
        Next

        Return fc
    End Function

    ''' <summary>
    ''' Returns the overload last chosen for this name, which is stored under the first filter's
    ''' Name. An index at or past the list's end falls back to the first filter. The list must hold
    ''' at least one filter.
    ''' </summary>
    Private Function GetLastFilter(ByVal filters As FilterCollection) As Filter
        Dim f As Filter = filters(0)

        If s.LastOverloadedFilter.ContainsKey(f.Name) Then
            Dim idx As Integer = CType(s.LastOverloadedFilter(f.Name), Integer)

            If idx < filters.Count Then
                Return filters(idx)
            End If
        End If

        Return filters(0)
    End Function

    ''' <summary>
    ''' Returns True when the selection is a known filter call and the overload combo has been
    ''' filled. Each overload goes through VBLib.ObjectHelp.GetClone and gets DisplayFullName set
    ''' before it is listed. Selecting the remembered overload then fires
    ''' cbGridObjects_SelectedIndexChanged, which parses the call and fills the grid. Otherwise the
    ''' combo and the grid are emptied.
    ''' </summary>
    Private Function SetParameterGrid() As Boolean
        Dim f As Filter = GetFilterParametersIncluded()

        If Not f Is Nothing Then
            Dim [overloads] As FilterCollection = GetOverloads(f)

            If Not [overloads] Is Nothing AndAlso [overloads].Count > 0 Then
                Dim fc As New FilterCollection
                Dim f2 As Filter

                cbGridObjects.Items.Clear()

                For Each f2 In [overloads]
                    f2 = CType(VBLib.ObjectHelp.GetClone(f2), Filter)
                    f2.DisplayFullName = True
                    fc.Add(f2)
                    cbGridObjects.Items.Add(f2)
                Next

                cbGridObjects.SelectedItem = GetLastFilter(fc)

                Return True
            End If
        End If

        cbGridObjects.Items.Clear()
        pgParameters.SelectedObject = Nothing

        Return False
    End Function

    ''' <summary>
    ''' Loads the chosen overload: parses the selected call into it, makes it CurrentFilter and
    ''' gives the grid a descriptor over it. The choice is remembered by index only when there are
    ''' several overloads.
    ''' </summary>
    Private Sub cbGridObjects_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGridObjects.SelectedIndexChanged
        If cbGridObjects.SelectedItem Is Nothing Then Exit Sub

        Dim f As Filter = CType(cbGridObjects.SelectedItem, Filter)

        SetParametersFromSelection(f)

        CurrentFilter = f

        pgParameters.SelectedObject = New FilterDescriptor(f)

        If cbGridObjects.Items.Count > 1 Then
            s.LastOverloadedFilter(f.Name) = cbGridObjects.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited filter's parameters into CurrentFilter by index and rewrites the selected
    ''' call. The sender and arguments are ignored, which lets miReset_Click call it with Nothing.
    ''' </summary>
    Private Sub pgParameters_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgParameters.PropertyValueChanged
        Dim f2 As FilterDescriptor = CType(pgParameters.SelectedObject, FilterDescriptor)
        Dim i As Integer

        For i = 0 To f2.Filter.Parameters.Count - 1
            CurrentFilter.Parameters(i) = f2.Filter.Parameters(i)
        Next

        SetTextFromCurrentFilter()
    End Sub

    ''' <summary>
    ''' Rebuilds the call text from CurrentFilter and writes it over the selection, leaving it
    ''' selected so the grid keeps working on it. Required and clip parameters are written by
    ''' position when not empty; other optional ones only as name=value and only when they differ
    ''' from the default. With clip c = src, required amount 1.5 and optional mirror changed from
    ''' false to true, the result is 'Blur(src,1.5,mirror=true)'.
    ''' </summary>
    Sub SetTextFromCurrentFilter()
        Dim txt As String = CurrentFilter.Name + "("
        Dim isExpression As Boolean
        Dim p As Parameter
        Dim item As String
        Dim defaultText As String

        For Each p In CurrentFilter.Parameters
            isExpression = False
            item = p.Value
            defaultText = p.Default

            ' A string value is written bare when it is an expression: a variable name, text
            ' starting with a variable and containing '+', or the argument of a catch(...) in the
            ' script. Otherwise it is quoted unless it already starts with a quote. With a
            ' variable 'name', 'name + ".avs"' stays bare but 'out.avs' becomes '"out.avs"'.
            If p.Type = AviSynth.Type.String Then
                Dim variables As String() = GetVariables()
                Dim variable As String

                For Each variable In variables
                    If variable = item Then isExpression = True
                    If item.StartsWith(variable) AndAlso StringHelp.Contains(item, "+") Then isExpression = True
                Next

                If StringHelp.Contains(te.Document.TextContent.Replace(" ", ""), "catch(" + StringHelp.GetLeft(item, "+").Replace(" ", "") + ")") Then
                    isExpression = True
                End If

                If StringHelp.Contains(te.Document.TextContent.Replace(" ", ""), "catch(" + item.Trim(" "c) + ")") Then
                    isExpression = True
                End If

                If Not item.StartsWith(ChrW(34)) AndAlso Not isExpression Then
                    item = ChrW(34) + item + ChrW(34)
                End If

                ' The default is quoted too, so it compares equal to a quoted value that was left
                ' unchanged.
                defaultText = ChrW(34) + defaultText + ChrW(34)
            End If

            ' Because an optional value equal to its default is skipped, setting a row back to its
            ' default removes that argument from the call.
            If p.Optional AndAlso p.Type <> AviSynth.Type.Clip Then
                If defaultText <> item AndAlso item <> "" Then
                    txt += p.Name + "=" + item + ","
                End If
            ElseIf item <> "" Then
                txt += item + ","
            End If
        Next

        ' Drops the trailing comma; when no argument was written the text stays 'Name(' and only
        ' gets its ')'.
        If txt.EndsWith(",") Then txt = StringHelp.GetLeftLast(txt, ",")

        txt += ")"
        ' The flag stops the selection set by PasteAndSelect from re-parsing the call into a fresh
        ' grid while it is being edited.
        BlockSelectionChanged = True
        PasteAndSelect(txt)
        BlockSelectionChanged = False
    End Sub

    ''' <summary>
    ''' Resets the selected row to its default, then rewrites the call by running the value-changed
    ''' handler directly.
    ''' </summary>
    Private Sub miReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miReset.Click
        If Not pgParameters.SelectedObject Is Nothing AndAlso Not pgParameters.SelectedGridItem Is Nothing Then
            pgParameters.ResetSelectedProperty()
            pgParameters_PropertyValueChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected row's parameter declaration, default and description in a message titled
    ''' with the parameter's name.
    ''' </summary>
    Private Sub miParameterHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miParameterHelp.Click
        If Not pgParameters.SelectedObject Is Nothing Then
            If Not pgParameters.SelectedGridItem Is Nothing Then
                Dim p As Parameter = CType(pgParameters.SelectedGridItem.PropertyDescriptor, FilterPropertyDescriptor).Parameter

                Dim str As String

                If p.Optional Then
                    str = "optional " + p.Type.ToString + " parameter " + p.Name

                    If Not p.Default = "" Then
                        str += vbCrLf + "default value: " + p.Default
                    End If

                    str += vbCrLf + vbCrLf + p.Description
                Else
                    str = p.Type.ToString + " parameter " + p.Name + vbCrLf + vbCrLf + p.Description
                End If

                Message.Info(str, p.Name)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Registers script functions as filters so they appear in the tree, the highlighting and the
    ''' completion list. Comments from '#' to the line's end are stripped first, so a commented-out
    ''' declaration is not registered. Each match becomes a filter whose plugin name and category
    ''' are Res("User"). A filter is added only when g.Filters has none by that name, and True is
    ''' returned when at least one was added.
    ''' </summary>
    Function AddUserFunctions(ByVal s As String) As Boolean
        If StringHelp.Contains(s, "#") AndAlso Regex.Match(s, "#.+?$", RegexOptions.Multiline).Success Then
            s = Regex.Replace(s, "#.+?$", "", RegexOptions.Multiline)
        End If

        Dim changes As Boolean

        ' The pattern omits the leading F, so "function" and "Function" both match. The parameter
        ' group needs at least one character, so declarations with an empty list are not matched. It
        ' ends at the first ")", so a body on the same line is not taken as parameters.
        For Each m As Match In Regex.Matches(s, "unction (?<1>\w+) ?\((?<2>[^)\n]+)\)")
            Dim f As New Filter
            Dim plugin As New Plugin
            plugin.Name = Res("User")
            f.Plugin = plugin
            f.Name = m.Result("${1}")
            f.Category = Res("User")
            ' Each comma-separated parameter is typed by the AviSynth.Type name it starts with,
            ' matched with the enum name's case, and named by what follows that type and a space:
            ' 'Int radius' becomes an Int parameter 'radius'. A piece with no leading type name,
            ' such as a bare 'c', adds no parameter.
            Dim s2() As String = Regex.Split(m.Result("${2}"), ",")

            For Each val As String In s2
                val = val.Trim(" "c)

                For Each type2 As AviSynth.Type In System.Enum.GetValues(GetType(AviSynth.Type))
                    If val.StartsWith(type2.ToString) Then
                        Dim p As New Parameter
                        p.Name = StringHelp.GetRight(val, type2.ToString + " ")
                        p.Type = type2
                        f.Parameters.Add(p)
                    End If
                Next
            Next

            ' Existing names win, so a user function never replaces a loaded definition or an
            ' earlier user function of the same name.
            Dim ef As Filter = g.Filters.GetFilter(f.Name)

            If ef Is Nothing Then
                changes = True
                g.Filters.Add(f)
                AddKeyword(f.Name)
            End If
        Next

        Return changes
    End Function

    ''' <summary>
    ''' Runs after each key release and each paste to pick up new user functions. The document
    ''' itself is scanned only if it contains both 'unction' and '{'. Only the first Import("...")
    ''' path is examined, and that file is read when it exists and its path is not already part of
    ''' AlreadyProcessed. When anything was added, the tree arrays are rebuilt and the current view
    ''' is clicked again to show them.
    ''' </summary>
    Private Sub CheckForUserFunctions()
        Dim s As String = te.Document.TextContent
        Dim changes As Boolean

        If StringHelp.Contains(s, "unction") AndAlso StringHelp.Contains(s, "{") AndAlso AddUserFunctions(s) Then changes = True

        If StringHelp.Contains(s, "mport(") AndAlso Regex.Match(s, "mport\(" + Chr(34) + ".+" + Chr(34) + "\)").Success Then
            Dim ip As String = Regex.Match(s, "mport\(" + Chr(34) + "(?<1>.+)" + Chr(34) + "\)").Result("${1}")

            If Not StringHelp.Contains(AlreadyProcessed, ip) AndAlso File.Exists(ip) Then
                If AddUserFunctions(StringHelp.FromFile(ip)) Then changes = True
                AlreadyProcessed += ip
            End If
        End If

        If changes Then
            PopulateFilterTreeNodes()
            cmTreeView.MenuItems(OOP.s.AviSynthFilterViewMenu).PerformClick()
        End If
    End Sub

#Region " Functions "

    Function GetSelectedText() As String
        Return te.ActiveTextAreaControl.TextArea.SelectionManager.SelectedText
    End Function

    ''' <summary>
    ''' Inserts at the selection and leaves the caret just after the text: inserting 'Blur()' at
    ''' offset 10 puts the caret at 16.
    ''' </summary>
    Sub Paste(ByVal s As String)
        Dim start As Integer = GetSelectionStart()
        ' InsertString raises DocumentChanged, which stores the result in the project.
        te.ActiveTextAreaControl.TextArea.InsertString(s)
        te.ActiveTextAreaControl.TextArea.Caret.Position = te.Document.OffsetToPosition(start + s.Length)
        te.ActiveTextAreaControl.TextArea.Invalidate()
    End Sub

    ''' <summary>
    ''' Selects exactly the inserted text, from the old selection start over its length, so a
    ''' following rewrite can replace it again.
    ''' </summary>
    Sub PasteAndSelect(ByVal s As String)
        Dim start As Integer = GetSelectionStart()

        Paste(s)
        SelectText(start, s.Length)
    End Sub

    ''' <summary>
    ''' Both ends are converted from offsets to the line/column positions that DefaultSelection
    ''' takes.
    ''' </summary>
    Sub SelectText(ByVal offset As Integer, ByVal length As Integer)
        Dim pos As Point
        Dim lineColumn As Point = te.Document.OffsetToPosition(offset)
        pos = te.Document.OffsetToPosition(offset + length)
        te.ActiveTextAreaControl.SelectionManager.SetSelection(New DefaultSelection(te.Document, lineColumn, pos))
    End Sub

    ''' <summary>
    ''' While the list is open, Up and Down move its selection. Enter replaces the typed prefix with
    ''' the full call template and records the chosen overload. Escape closes the list and the
    ''' parameter tip.
    ''' </summary>
    Sub TextArea_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Escape is handled before anything else and also skips the parameter tip check at the
        ' end.
        If e.KeyData = Keys.Escape Then
            CloseCodeCompletion()
            CloseParameterInfo()
            Exit Sub
        End If

        ' While the list is open, keys go to it; Up and Down stop at the first and last entries.
        If Not mFormCompletion Is Nothing Then
            If e.KeyData = Keys.Up Then
                If mFormCompletion.lb.SelectedIndex > 0 Then
                    mFormCompletion.lb.SelectedIndex -= 1
                End If
            ElseIf e.KeyData = Keys.Down Then
                If mFormCompletion.lb.SelectedIndex < mFormCompletion.lb.Items.Count - 1 Then
                    mFormCompletion.lb.SelectedIndex += 1
                End If
            ElseIf e.KeyData = Keys.Enter Then
                Dim f As Filter = CType(mFormCompletion.lb.SelectedItem, Filter)

                If Not f Is Nothing Then
                    Dim [overloads] As FilterCollection = GetOverloads(f)

                    If [overloads].Count > 1 Then
                        s.LastOverloadedFilter(f.Name) = [overloads].IndexOf(f)
                    End If

                    ' The typed prefix, Input.Length characters before the caret, is selected so
                    ' that the template paste replaces it: with 'bl' typed up to offset 12,
                    ' offsets 10 to 12 become the filter's call template.
                    SelectText(GetSelectionStart() - mFormCompletion.Input.Length, mFormCompletion.Input.Length)
                    Paste(GetFilterString(f))

                    CloseCodeCompletion()
                End If
            End If
        ElseIf e.KeyCode = Keys.OemPeriod AndAlso GetSelectionStart() > 2 Then
            If Regex.Match(te.Document.TextContent.Substring(GetSelectionStart - 1, 1), "[a-zA-Z\)]").Success Then
                ShowCodeCompletion(7)
                mFormCompletion.Input = ""
                mFormCompletion.SelectItem()
            End If
        End If

        ' Arrow keys only move the caret or the list selection; any other key may have changed
        ' whether the caret is inside a call, so the tip is checked again.
        If Not e.KeyCode = Keys.Up AndAlso Not e.KeyCode = Keys.Down AndAlso Not e.KeyCode = Keys.Left AndAlso Not e.KeyCode = Keys.Right Then InvokeParameterInfo()
    End Sub

    ''' <summary>
    ''' Keeps the list's filter text in step with what is typed, and opens popups on Ctrl+Space and
    ''' '('.
    ''' </summary>
    Sub TextArea_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not mFormCompletion Is Nothing Then
            ' Backspace shortens the filter text and closes the list once the text is already
            ' empty; a plain space closes the list; '.' and '(' leave the text unchanged; any
            ' other character is appended. SelectItem then matches the list again.
            Select Case e.KeyChar
                Case Chr(8)
                    If mFormCompletion.Input = "" Then
                        CloseCodeCompletion()
                    Else
                        mFormCompletion.Input = mFormCompletion.Input.Substring(0, mFormCompletion.Input.Length - 1)
                    End If
                Case Chr(32)
                    If Not Control.ModifierKeys = Keys.Control Then CloseCodeCompletion()
                Case Chr(46), Chr(40)
                Case Else
                    mFormCompletion.Input += CType(e.KeyChar, String)
            End Select

            mFormCompletion.SelectItem()
        End If

        ' On '(' the longest filter name ending right before the caret wins, ignoring case: if
        ' both 'Blur' and 'MyBlur' exist, 'x.MyBlur(' shows MyBlur's parameters.
        If e.KeyChar = Chr(32) AndAlso Control.ModifierKeys = Keys.Control Then
            ShowCodeCompletion(0)
        ElseIf e.KeyChar = Chr(40) Then
            Dim f As Filter = Nothing

            For Each f2 As Filter In g.Filters
                If GetSelectionStart() > f2.Name.Length - 1 Then
                    If te.Document.TextContent.Substring(GetSelectionStart() - f2.Name.Length, f2.Name.Length).ToLower = f2.Name.ToLower Then
                        If f Is Nothing OrElse f.Name.Length < f2.Name.Length Then
                            f = f2
                        End If
                    End If
                End If
            Next

            If Not f Is Nothing Then
                ShowParameterInfo(f, GetCompletionPosition(te.Document.OffsetToPosition(GetSelectionStart)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after each key release: closes the tip when the caret has left its call, then looks for
    ''' new user functions.
    ''' </summary>
    Private Sub TextArea_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim ss As String = te.Document.TextContent
        Dim s As String = ss

        s = s.Substring(0, GetSelectionStart)
        s = StringHelp.FixBreak(s)

        ' Only the part of the current line before the caret is tested.
        If StringHelp.Contains(s, vbCrLf) Then s = StringHelp.GetRightLast(s, vbCrLf)
        ' AndAlso binds tighter than OrElse, so this reads: (a tip is open and the line lacks
        ' 'name(') or the text after the last '(' already holds ')'. The second case can hold with
        ' no tip open, which CloseParameterInfo tolerates.
        If Not mFormParameterInfo Is Nothing AndAlso Not StringHelp.Contains(s.ToLower, ParameterInfoFilter.Name.ToLower + "(") OrElse StringHelp.Contains(StringHelp.GetRightLast(s, "("), ")") Then CloseParameterInfo()

        CheckForUserFunctions()
    End Sub

    ''' <summary>
    ''' Returning True tells the editor the character is handled and must not be inserted.
    ''' Ctrl+Space is swallowed so no space is typed when the list opens; other characters fall
    ''' through to the default False.
    ''' </summary>
    Private Function TextArea_KeyEventHandler(ByVal c As Char) As Boolean
        If Control.ModifierKeys = Keys.Control AndAlso c = Chr(32) Then Return True

        If Not mFormCompletion Is Nothing Then
            ' '(' while the list is open completes the selected filter: the typed prefix is
            ' replaced by its name and '(' and the tip appears after the parenthesis. With 'bl'
            ' typed up to offset 12 and Blur chosen, 'Blur(' starts at 10 and the tip is placed at
            ' 12 + 4 + 1 - 2 = 15.
            If c = Chr(40) Then
                Dim f As Filter = CType(mFormCompletion.lb.SelectedItem, Filter)

                If Not f Is Nothing Then
                    Dim l As Integer = mFormCompletion.Input.Length
                    Dim i As Integer = GetSelectionStart()

                    SelectText(i - l, l)
                    Paste(f.Name + ChrW(40))
                    CloseCodeCompletion()
                    ShowParameterInfo(f, GetCompletionPosition(te.Document.OffsetToPosition(i + f.Name.Length + 1 - l)))
                    mFormParameterInfo.Left -= 5
                End If

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Keeps Cut and Copy enabled only while text is selected, then tries to load the selection
    ''' into the grid, switching to the parameters tab when it is a filter call. Programmatic pastes
    ''' set BlockSelectionChanged to skip all of this.
    ''' </summary>
    Private Sub TextArea_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If BlockSelectionChanged Then Exit Sub

        Dim s As String = GetSelectedText()

        If Not miCopy Is Nothing Then miCopy.Enabled = s <> ""
        If Not miCut Is Nothing Then miCut.Enabled = s <> ""

        miCopyContext.Enabled = s <> ""
        miCutContext.Enabled = s <> ""
        tbbCopy.Enabled = s <> ""
        tbbCut.Enabled = s <> ""

        If SetParameterGrid() Then
            dp_DockPanel.SelectedTab = dcParameters
            bFilterPreview.Visible = True
            bFilterHelp.Visible = True
        Else
            bFilterPreview.Visible = False
            bFilterHelp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the word typed before the caret when some filter name starts with it, else an empty
    ''' string. The text grows one character leftwards until its first character is not a letter or
    ''' digit, which is then dropped: 'x = Bl' gives 'Bl'. Directly after a space the text is empty,
    ''' which every name starts with, so the list opens unfiltered.
    ''' </summary>
    Private Function GetCodeCompletionInputInit() As String
        Dim text As String = ""
        Dim start As Integer = GetSelectionStart()
        Dim i As Integer

        For i = 1 To start
            text = te.Document.TextContent.Substring(start - i, 0 + i)

            If Not Regex.Match(text, "^[a-zA-Z0-9].?").Success Then
                text = text.Substring(1)
                Exit For
            End If
        Next

        Dim f2 As Filter

        For Each f2 In g.Filters
            If f2.Name.ToLower.StartsWith(text.ToLower) Then
                Return text
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' One line per parameter for the tip, such as 'Int radius' or 'optional Float strength = 1.0';
    ''' an empty default is left out.
    ''' </summary>
    Public Function GetParameterText(ByVal f As Filter) As String
        Dim l As New StringList
        Dim p As Parameter

        For Each p In f.Parameters
            Dim s As String

            If p.Optional Then
                s = "optional " + p.Type.ToString + " " + p.Name

                If p.Default <> "" Then
                    s += " = " + p.Default
                End If
            Else
                s = p.Type.ToString + " " + p.Name
            End If

            l.Add(s)
        Next

        Return Join(l.ToArray, vbCrLf)
    End Function

#End Region

#Region " TE "

    ''' <summary>
    ''' Builds the three node arrays the tree can show: by category, by plugin and flat. Groups
    ''' appear in the order their first filter appears in g.Filters. Each array gets its own
    ''' TreeNode objects, since a node can belong to only one parent.
    ''' </summary>
    Public Sub PopulateFilterTreeNodes()
        Dim treeNodesByCategory As New ArrayList
        Dim ht As New Hashtable
        Dim treeNodeCategory As TreeNode
        Dim treeNodeFilter As TreeNode
        Dim f As Filter

        For Each f In g.Filters
            ' A filter without a category is given '???' on the Filter object itself, so it stays
            ' grouped under that name from then on.
            If f.Category = "" Then f.Category = "???"

            If Not ht.ContainsKey(f.Category) Then
                treeNodeCategory = New TreeNode(f.Category)
                treeNodeCategory.ImageIndex = 1
                treeNodeCategory.SelectedImageIndex = 1
                ht.Add(f.Category, treeNodeCategory)
                treeNodesByCategory.Add(treeNodeCategory)
            End If

            treeNodeFilter = New TreeNode

            ' Core filters and plugin filters get different image indexes, so the two kinds are
            ' told apart by their icon.
            If f.Plugin.Name = "Core" Then
                treeNodeFilter.ImageIndex = 2
                treeNodeFilter.SelectedImageIndex = 2
            Else
                treeNodeFilter.ImageIndex = 11
                treeNodeFilter.SelectedImageIndex = 11
            End If

            treeNodeFilter.Tag = f
            treeNodeFilter.Text = f.Name
            CType(ht(f.Category), TreeNode).Nodes.Add(treeNodeFilter)
        Next

        g.FilterTreeNodesByCategory = CType(treeNodesByCategory.ToArray(GetType(TreeNode)), TreeNode())

        Dim treeNodesByPlugin As New ArrayList
        ht = New Hashtable

        For Each f In g.Filters
            If Not ht.ContainsKey(f.Plugin.Name) Then
                treeNodeCategory = New TreeNode
                treeNodeCategory.ImageIndex = 1
                treeNodeCategory.SelectedImageIndex = 1
                treeNodeCategory.Text = f.Plugin.Name
                ht.Add(f.Plugin.Name, treeNodeCategory)
                treeNodesByPlugin.Add(treeNodeCategory)
            End If

            treeNodeFilter = New TreeNode

            If f.Plugin.Name = "Core" Then
                treeNodeFilter.ImageIndex = 2
                treeNodeFilter.SelectedImageIndex = 2
            Else
                treeNodeFilter.ImageIndex = 11
                treeNodeFilter.SelectedImageIndex = 11
            End If

            treeNodeFilter.Tag = f
            treeNodeFilter.Text = f.Name
            CType(ht(f.Plugin.Name), TreeNode).Nodes.Add(treeNodeFilter)
        Next

        g.FilterTreeNodesByPlugin = CType(treeNodesByPlugin.ToArray(GetType(TreeNode)), TreeNode())

        Dim treeNodesAll As New ArrayList

        For Each f In g.Filters
            treeNodeFilter = New TreeNode

            If f.Plugin.Name = "Core" Then
                treeNodeFilter.ImageIndex = 2
                treeNodeFilter.SelectedImageIndex = 2
            Else
                treeNodeFilter.ImageIndex = 11
                treeNodeFilter.SelectedImageIndex = 11
            End If

            treeNodeFilter.Tag = f
            treeNodeFilter.Text = f.Name
            treeNodesAll.Add(treeNodeFilter)
        Next

        g.FilterTreeNodesAll = CType(treeNodesAll.ToArray(GetType(TreeNode)), TreeNode())
    End Sub

    ''' <summary>
    ''' Stores every change into p.AVSCredits when the credits item is checked and into p.AVS
    ''' otherwise; when the menu has no credits item, nothing is stored.
    ''' </summary>
    Private Sub DocumentChanged(ByVal sender As Object, ByVal e As DocumentEventArgs)
        If Not miCreditsScript Is Nothing Then
            If miCreditsScript.Checked Then
                p.AVSCredits = te.Document.TextContent
            Else
                p.AVS = te.Document.TextContent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole document and repaints the text area.
    ''' </summary>
    Sub SetText(ByVal text As String)
        te.Document.TextContent = text
        te.ActiveTextAreaControl.TextArea.Invalidate()
    End Sub

    <VBLib.GridSpace.Name("Close the editor")> Sub CloseEditor()
        Close()
    End Sub

    ''' <summary>
    ''' Inserts the chosen file paths at the selection: several are joined by StringList.JoinQuotes
    ''' with commas, one is inserted as its plain path, and an empty FileName inserts nothing.
    ''' </summary>
    <VBLib.GridSpace.Name("Open filepaths")> Sub PasteFilepaths()
        Dim d As New OpenFileDialog
        d.Multiselect = True
        d.ShowDialog()

        If d.FileName <> "" Then
            If d.FileNames.Length > 1 Then
                Paste(New StringList(d.FileNames).JoinQuotes(","))
            Else
                Paste(d.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passing True to SetDataObject leaves the text on the clipboard after the application exits.
    ''' </summary>
    <VBLib.GridSpace.Name("Copy the selection")> Sub CopySelection()
        Windows.Forms.Clipboard.SetDataObject(GetSelectedText(), True)
    End Sub

    ''' <summary>
    ''' Only string data is pasted; afterwards the document is scanned for any user functions the
    ''' paste brought in.
    ''' </summary>
    <VBLib.GridSpace.Name("Paste at the selection")> Sub PasteSelection()
        Dim text As String = CType(Clipboard.GetDataObject.GetData(GetType(String)), String)
        If Not text Is Nothing Then Paste(text)
        CheckForUserFunctions()
    End Sub

    ''' <summary>
    ''' Copying first puts the text on the clipboard before it is removed.
    ''' </summary>
    <VBLib.GridSpace.Name("Cut the selection")> Sub CutSelection()
        CopySelection()
        RemoveSelectedText()
    End Sub

    <VBLib.GridSpace.Name("Undo the last editor action")> Sub UndoLastEditorAction()
        te.Undo()
    End Sub

    <VBLib.GridSpace.Name("Comment the selection")> Sub CommentSelection()
        te.ActiveTextAreaControl.TextArea.ExecuteDialogKey(Keys.Control Or Keys.OemQuestion)
    End Sub

    ''' <summary>
    ''' Reuses the macro form while it exists. When it was never made or has been disposed, Show
    ''' throws, and a new form owned by this one is created at this window's top, 600 pixels from
    ''' the screen's left.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the macro dialog")> Sub OpenMacroDialog()
        Try
            mMacros.Show()
        Catch
            mMacros = New MacrosForm(te)
            AddOwnedForm(mMacros)
            mMacros.Left = 600
            mMacros.Top = Top
            mMacros.Show()
        End Try
    End Sub

    <VBLib.GridSpace.Name("Display solved macros")> Sub PreviewSolvedScript()
        Message.Info(g.SolveMacros(te.Document.TextContent), Res("Preview"))
    End Sub

    ''' <summary>
    ''' Replaces the selection with its macro-solved text.
    ''' </summary>
    <VBLib.GridSpace.Name("Solve the selection")> Sub SolveSelection()
        Paste(g.SolveMacros(GetSelectedText))
    End Sub

    <VBLib.GridSpace.Name("Solve all macros")> Sub SolveAll()
        SetText(g.SolveMacros(te.Document.TextContent))
    End Sub

    ''' <summary>
    ''' The radio items are set before SetText, so a DocumentChanged raised by the new text is
    ''' stored under the script now shown. The status bar shows p.Name plus '.avs' in p.Source's
    ''' folder.
    ''' </summary>
    <VBLib.GridSpace.Name("Switch to movie script")> Sub SwitchToMovieScript()
        If Not miMovieScript Is Nothing Then miMovieScript.Checked = True
        If Not miCreditsScript Is Nothing Then miCreditsScript.Checked = False
        SetText(p.AVS)

        If p.Source <> "" Then
            StatusBar.Text = Filepath.GetDir(p.Source) + p.Name + ".avs"
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of SwitchToMovieScript for p.AVSCredits and the '_Credits.avs' path.
    ''' </summary>
    <VBLib.GridSpace.Name("Switch to credits script")> Sub SwitchToCreditsScript()
        If Not miMovieScript Is Nothing Then miMovieScript.Checked = False
        If Not miCreditsScript Is Nothing Then miCreditsScript.Checked = True
        SetText(p.AVSCredits)

        If p.Source <> "" Then
            StatusBar.Text = Filepath.GetDir(p.Source) + p.Name + "_Credits.avs"
        End If
    End Sub

    ''' <summary>
    ''' Opens the preview on '&lt;name&gt;.avs' in p.Source's folder rather than on the text in the
    ''' editor.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the preview")> Sub OpenPreview()
        If p.SourceRate <> 25 Then Target.Compare = ""
        Target.Infos()

        Dim prev As New PreviewForm(Filepath.GetDir(p.Source) + p.Name + ".avs")
        prev.Owner = Me
        prev.Show()
    End Sub

    <VBLib.GridSpace.Name("Open the external preview")> Sub OpenExternalPreview()
        g.Main.OpenExternalPreview()
    End Sub

    ''' <summary>
    ''' After the definitions are edited, all filters are reloaded from their files and the saved
    ''' tree view is clicked again to show them. User functions from the document drop out with the
    ''' reload until CheckForUserFunctions adds them again.
    ''' </summary>
    <VBLib.GridSpace.Name("Open filter description editor")> Sub OpenFilterDescriptionEditor()
        Dim fe As New FilterEditor
        fe.ShowDialog()
        LoadFilters(True)
        cmTreeView.MenuItems(s.AviSynthFilterViewMenu).PerformClick()
    End Sub

    <VBLib.GridSpace.Name("Show the filter list")> Sub ShowFilterList()
        ShowCodeCompletion(7)
    End Sub

    <VBLib.GridSpace.Name("Convert the cut points")> Sub ConvertToTrim()
        Paste(GetTrim())
        te.Focus()
    End Sub

    ''' <summary>
    ''' Making g.Main the owner keeps this window above it, and removing the owner lets it fall
    ''' behind. Each toggle is saved to s.AviSynthStayOnTop.
    ''' </summary>
    <VBLib.GridSpace.Name("Toggle stay on top")> Sub StayOnTop()
        If Not miStayOnTop Is Nothing Then
            miStayOnTop.Checked = Not miStayOnTop.Checked
            s.AviSynthStayOnTop = miStayOnTop.Checked

            If miStayOnTop.Checked Then
                Owner = g.Main
            Else
                Owner = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits this window's menu; OK keeps it in the settings and builds it anew. The new items
    ''' take over the shown script and the stay-on-top state.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the menu editor")> Sub OpenMainMenuEditor()
        Dim f As New DVXMenuEditor(s.MainMenuAviSynthEditor, GetType(AviSynthEditor), AddressOf g.GetAviSynthEditorMainMenu)

        If f.ShowDialog() = DialogResult.OK Then
            ' Which script is shown is read before the rebuild, since the old items are replaced;
            ' it is then applied to whatever new items UpdateMenu finds.
            Dim credits As Boolean = miCreditsScript IsNot Nothing AndAlso miCreditsScript.Checked
            s.MainMenuAviSynthEditor = f.TheGenericMenuItem
            GenericMenuItems = DVXMenuEditor.Rebuild(MainMenu, GenericMenuItems, s.MainMenuAviSynthEditor, Me)
            ' Clearing the fields first means an item missing from the new menu leaves its field
            ' Nothing instead of pointing at a removed item.
            miCut = Nothing : miCopy = Nothing : miStayOnTop = Nothing : miCreditsScript = Nothing : miMovieScript = Nothing
            UpdateMenu()
            If miMovieScript IsNot Nothing Then miMovieScript.Checked = Not credits
            If miCreditsScript IsNot Nothing Then miCreditsScript.Checked = credits
            If miStayOnTop IsNot Nothing Then miStayOnTop.Checked = s.AviSynthStayOnTop
        End If

        f.Dispose()
    End Sub

    ''' <summary>
    ''' Prefers the word at the caret, then a selected filter call, and falls back to the editor's
    ''' own help page.
    ''' </summary>
    <VBLib.GridSpace.Name("Open the help")> Sub OpenHelp()
        Dim f As Filter = GetFilterFromSelectedText()

        If f Is Nothing Then f = GetFilterParametersIncluded()

        If f Is Nothing Then
            g.ShowHelp("DVXAviSynthEditorDialog.htm")
        Else
            ShowFilterHelp(f)
        End If
    End Sub

    ''' <summary>
    ''' Finds the menu items this form updates by their GenericMenuItem ID, and shows the two script
    ''' items as radio items. Items absent from the menu leave their fields as they were.
    ''' </summary>
    Private Sub UpdateMenu()
        For Each key As MenuItem In GenericMenuItems.Keys
            Select Case CType(GenericMenuItems(key), VBLib.MenuSpace.GenericMenuItem).ID
                Case "Cut"
                    miCut = key
                Case "Copy"
                    miCopy = key
                Case "Stay On Top"
                    miStayOnTop = key
                Case "Credits Script"
                    miCreditsScript = key
                    miCreditsScript.RadioCheck = True
                Case "Movie Script"
                    miMovieScript = key
                    miMovieScript.RadioCheck = True
            End Select
        Next
    End Sub

#End Region

#Region " Help "

    Private Sub CheckCreditsMovieMenuItem()
        If Not miCreditsScript Is Nothing AndAlso Not miMovieScript Is Nothing Then
            If Not miCreditsScript.Checked AndAlso Not miMovieScript.Checked Then miCreditsScript.Checked = True
        End If
    End Sub

#End Region

#Region " File / Load Filters "

    ''' <summary>
    ''' Reads every XML definition in the FilterDefs folder when forced or when nothing is loaded
    ''' yet; a forced reload first clears filters, plugins and names, so nothing is listed twice.
    ''' Script files in the AviSynth plugins folder are scanned for user functions on every call,
    ''' and the tree arrays are always rebuilt.
    ''' </summary>
    Sub LoadFilters(ByVal forceLoad As Boolean)
        If forceLoad OrElse g.Filters.Count = 0 Then
            If g.Filters.Count > 0 Then
                g.Filters.Clear()
                g.Plugins.Clear()
                g.FilterNames.Clear()
            End If

            For Each fp As String In DirectoryHelp.GetFilePaths(VBLib.CommonDirs.Startup + "FilterDefs", "*.xml")
                LoadFilter(fp)
            Next
        End If

        Dim changes As Boolean
        Dim plugin As String

        For Each plugin In Directory.GetFiles(Paths.AviSynthPluginsDir.Path)
            If Filepath.GetExt(plugin) = ".avs" OrElse Filepath.GetExt(plugin) = ".avsi" Then
                If AddUserFunctions(StringHelp.FromFile(plugin)) Then changes = True
            End If
        Next

        PopulateFilterTreeNodes()
    End Sub

    ''' <summary>
    ''' Adds one plugin and its filters from a definition file. Every filter node needs its name,
    ''' type, category and helpfile attributes and its description, colorspaces and parameters
    ''' children, and every parameter node all of its attributes and children. A missing one throws
    ''' NullReferenceException, leaving the plugin and the filters read so far in the lists.
    ''' </summary>
    Sub LoadFilter(ByVal path As String)
        Dim xml As New XmlDocument
        ' With no resolver the document is loaded without fetching external resources, such as
        ' DTDs it refers to.
        xml.XmlResolver = Nothing
        xml.Load(path)

        Dim plugin As New Plugin
        ' The plugin is listed before its fields are read, and each filter is added to g.Filters,
        ' to the plugin and to g.FilterNames before it is filled in.
        g.Plugins.Add(plugin)
        plugin.Name = xml.DocumentElement.GetAttribute("name")
        plugin.Description = xml.DocumentElement.SelectSingleNode("description").InnerText

        Dim filterCount As Integer
        Dim filter As Filter
        Dim filterNode As XmlNode
        Dim cspNode As XmlNode
        Dim paraNode As XmlNode
        Dim parameter As Parameter
        Dim itemNode As XmlNode

        For Each filterNode In xml.DocumentElement.SelectSingleNode("filters").ChildNodes
            filter = New Filter
            g.Filters.Add(filter)
            plugin.Filters.Add(filter)
            filter.Plugin = plugin
            filter.Name = filterNode.Attributes("name").Value
            g.FilterNames.Add(filter.Name)
            filter.Type = GetAviSynthType(filterNode.Attributes("type").Value)
            filter.Category = filterNode.Attributes("category").Value
            filter.Helpfile = filterNode.Attributes("helpfile").Value
            filter.Description = filterNode.SelectSingleNode("description").InnerText

            For Each cspNode In filterNode.SelectSingleNode("colorspaces").ChildNodes
                filter.Colorspaces.Add(cspNode.InnerText)
            Next

            filterCount = 0

            ' Only the first ten parameter nodes of a filter are read; any further ones are
            ' skipped.
            For Each paraNode In filterNode.SelectSingleNode("parameters").ChildNodes
                If filterCount < 10 Then
                    filterCount += 1
                    parameter = New Parameter
                    filter.Parameters.Add(parameter)
                    parameter.Name = paraNode.Attributes("name").Value
                    parameter.Type = GetAviSynthType(paraNode.Attributes("type").Value)
                    parameter.Default = paraNode.Attributes("default").Value
                    ' Numbers use the invariant culture, so '0.5' parses the same under any
                    ' locale; optional and paramList are true only for the text 'true', in any
                    ' case.
                    parameter.Max = Convert.ToDouble(paraNode.Attributes("max").Value, System.Globalization.NumberFormatInfo.InvariantInfo)
                    parameter.Min = Convert.ToDouble(paraNode.Attributes("min").Value, System.Globalization.NumberFormatInfo.InvariantInfo)
                    parameter.Step = Convert.ToDouble(paraNode.Attributes("step").Value, System.Globalization.NumberFormatInfo.InvariantInfo)
                    parameter.Optional = paraNode.Attributes("optional").Value.ToLower = "true"
                    parameter.ParameterList = paraNode.Attributes("paramList").Value.ToLower = "true"
                    parameter.Description = paraNode.SelectSingleNode("description").InnerText

                    For Each itemNode In paraNode.SelectSingleNode("items").ChildNodes
                        parameter.Items.Add(itemNode.InnerText)
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Maps the lower-case type names used in the XML; any other string falls through and returns
    ''' the zero value of AviSynth.Type.
    ''' </summary>
    Private Function GetAviSynthType(ByVal value As String) As AviSynth.Type
        Select Case value
            Case "int"
                Return AviSynth.Type.Int
            Case "bool"
                Return AviSynth.Type.Bool
            Case "string"
                Return AviSynth.Type.String
            Case "float"
                Return AviSynth.Type.Float
            Case "clip"
                Return AviSynth.Type.Clip
            Case "variant"
                Return AviSynth.Type.Variant
        End Select
    End Function

#End Region

#Region " Serialization "

    ''' <summary>
    ''' Profiles and window placement are saved only here. Clearing Instance stops
    ''' ParameterConverter from reaching a closed form. The list and the tip are closed with the
    ''' editor (Mono leaves owned forms open when their owner closes).
    ''' </summary>
    Private Sub AviSynthEditor_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        CloseCodeCompletion()
        CloseParameterInfo()
        s.WindowPositions.Save(Me, WindowPositions.Mode.Position Or WindowPositions.Mode.Size)
        s.AviSynthProfiles.SetRange(lbProfiles.Items)
        Instance = Nothing
    End Sub

#End Region

#Region " ToolBar "

    ''' <summary>
    ''' Each toolbar button calls the same method as its menu command, so both paths behave alike.
    ''' </summary>
    Private Sub tbToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tbToolBar.ButtonClick
        If e.Button Is tbbComment Then
            CommentSelection()
        ElseIf e.Button Is tbbCopy Then
            CopySelection()
        ElseIf e.Button Is tbbCut Then
            CutSelection()
        ElseIf e.Button Is tbbHelpfile Then
            OpenHelp()
        ElseIf e.Button Is tbbMacroDialog Then
            OpenMacroDialog()
        ElseIf e.Button Is tbbPaste Then
            PasteSelection()
        ElseIf e.Button Is tbbPreview Then
            OpenPreview()
        ElseIf e.Button Is tbbUndo Then
            UndoLastEditorAction()
        End If
    End Sub

#End Region

End Class
