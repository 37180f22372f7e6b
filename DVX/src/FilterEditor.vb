' Edits a three-level tree of AviSynth plugin descriptions (plugins, their filters, and each
' filter's parameters) that is shown in three linked list boxes. When the form closes, it writes
' each plugin out as an XML description file. Selecting an item in one list loads its values into
' the editor controls, fills the next list down and selects that list's first entry, so a
' selection cascades down to the parameter level. Nearly every edit control's change event calls
' Save, which copies all editor fields back into the selected parameter, filter and plugin
' objects. BlockSave keeps Save from running while a selection is being loaded, and
' BlockIndexChanged keeps the selection handlers from running while Save works; Changed records
' that Save has run.
Imports DVX.AviSynth
Imports VBLib

Public Class FilterEditor

    ''' <summary>
    ''' Both translation calls follow InitializeComponent, so the controls and menu items already
    ''' exist when they run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ControlTranslationProvider1.Translate()
        MenuItemTranslationProvider1.Translate()

    End Sub

    Private Sub FilterEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Save reads cbFilterCategory.Text rather than the selected item, so a category outside
        ' this list is stored as it stands.
        cbFilterCategory.Items.AddRange(New String() {"Producing", "Processing", "Editing", "Interlaced", "Audio", "Special", "Debug", "Resize", "Noise", "Source", "Sharpen"})

        ' The same six labels serve for filter return types and for parameter types. Save and the
        ' three selection handlers map each label to and from an AviSynth.Type member by exact
        ' text, so renaming a label here means renaming it in every one of those Select Case
        ' blocks.
        Dim Types() As String = {"Boolean", "Clip", "Float", "Integer", "String", "Variant"}

        cbFilterType.Items.AddRange(Types)
        cbParameterType.Items.AddRange(Types)

        ' The list holds Plugin objects, and Save and SaveDescr work on the objects found in
        ' lbPlugins.Items.
        lbPlugins.Items.AddRange(g.Plugins.ToArray)

        ' Selecting the first plugin raises lbPlugins_SelectedIndexChanged, which fills lbFilters
        ' and selects its first filter. That in turn fills lbParams and selects its first
        ' parameter, so all three levels are shown when the form opens.
        If lbPlugins.Items.Count > 0 Then lbPlugins.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Set by Save while it runs. The three selection handlers return at once while it is set, so a
    ''' selection change raised by the list updates inside Save can't reload the editor fields from
    ''' a half-saved object.
    ''' </summary>
    Dim BlockIndexChanged As Boolean
    ''' <summary>
    ''' Set by the selection handlers while they copy an item into the controls. Each assignment
    ''' raises a change event that calls Save. Without this flag, setting tbParamName for a newly
    ''' selected parameter would save the other fields, which still show the previous parameter,
    ''' into the new one.
    ''' </summary>
    Dim BlockSave As Boolean

    ''' <summary>
    ''' Writes the editor fields into the selected items from the innermost level out: the parameter
    ''' first, then the filter, whose Parameters are set from the items of lbParams, then the
    ''' plugin, whose Filters are set from the items of lbFilters. This order lets each outer level
    ''' take in the edits just made below it. A level with nothing selected is skipped.
    ''' </summary>
    Sub Save()

        If BlockSave Then Exit Sub

        BlockIndexChanged = True
        Changed = True

        Dim currentPlugin = DirectCast(lbPlugins.SelectedItem, Plugin)
        Dim currentFilter = DirectCast(lbFilters.SelectedItem, Filter)
        Dim currentParameter = DirectCast(lbParams.SelectedItem, Parameter)
        Dim Line As String
        Dim Colorspace As String
        Dim Type As String

        If Not currentParameter Is Nothing Then
            currentParameter.Description = tbParamDescription.Text
            ' Items are rebuilt from the text on every save. The text is split on CRLF and empty
            ' lines are dropped, so "low", "" and "high" on three lines give two items, low and
            ' high.
            currentParameter.Items.Clear()

            For Each Line In Split(tbParamItems.Text, vbCrLf)

                If Line <> "" Then currentParameter.Items.Add(Line)

            Next

            ' The default is stored with a dot as decimal separator, so "2,5" becomes "2.5". Every
            ' comma is replaced, including commas inside a String default.
            currentParameter.Default = tbParamDefault.Text.Replace(",", ".")
            currentParameter.Optional = cbOptional.Checked
            currentParameter.ParameterList = cbParamList.Checked
            currentParameter.Name = tbParamName.Text
            ' Val reads the number at the start of the text with a dot as decimal separator, so a
            ' value being typed, such as a lone "." before its digits, reads as 0.
            currentParameter.Min = Val(tbParamMin.Text)
            currentParameter.Max = Val(tbParamMax.Text)
            currentParameter.Step = Val(tbParamStep.Text)

            Type = cbParameterType.Text

            ' Type text matching none of the six labels, such as an empty box, leaves the stored
            ' type unchanged.
            Select Case Type
                Case "Boolean" : currentParameter.Type = AviSynth.Type.bool
                Case "Clip" : currentParameter.Type = AviSynth.Type.clip
                Case "Float" : currentParameter.Type = AviSynth.Type.float
                Case "Integer" : currentParameter.Type = AviSynth.Type.int
                Case "String" : currentParameter.Type = AviSynth.Type.string
                Case "Variant" : currentParameter.Type = AviSynth.Type.variant
            End Select

            ' The list is reloaded after the object is updated, while BlockIndexChanged is still
            ' set, so no selection handler acts during the reload.
            ListBoxHelp.Reload(lbParams)
        End If

        If Not currentFilter Is Nothing Then
            currentFilter.Parameters.SetItems(lbParams.Items)
            currentFilter.Description = tbFilterDescription.Text
            currentFilter.Helpfile = tbFilterHelpfile.Text
            currentFilter.Name = tbFilterName.Text
            currentFilter.Category = cbFilterCategory.Text
            ' Colorspaces are rebuilt the same way as parameter items: one per CRLF-separated
            ' line, with empty lines skipped.
            currentFilter.Colorspaces.Clear()

            For Each Colorspace In Split(tbColorspaces.Text, vbCrLf)

                If Colorspace <> "" Then currentFilter.Colorspaces.Add(Colorspace)

            Next

            Type = cbFilterType.Text

            Select Case Type
                Case "Boolean" : currentFilter.Type = AviSynth.Type.bool
                Case "Clip" : currentFilter.Type = AviSynth.Type.clip
                Case "Float" : currentFilter.Type = AviSynth.Type.float
                Case "Integer" : currentFilter.Type = AviSynth.Type.int
                Case "String" : currentFilter.Type = AviSynth.Type.string
                Case "Variant" : currentFilter.Type = AviSynth.Type.variant
            End Select

            ListBoxHelp.Reload(lbFilters)
        End If

        If Not currentPlugin Is Nothing Then
            currentPlugin.Filters.SetItems(lbFilters.Items)
            currentPlugin.Name = tbPluginName.Text
            currentPlugin.Description = tbPluginDescription.Text
            ListBoxHelp.Reload(lbPlugins)
        End If

        ' Only BlockIndexChanged is cleared here; Changed stays True for the rest of the form's
        ' life.
        BlockIndexChanged = False

    End Sub

    ''' <summary>
    ''' Builds a fresh Filter from just the name, help file and current parameter list. Its
    ''' description, category, colorspaces and type stay as a new Filter sets them.
    ''' </summary>
    Private Function GetFilter() As Filter

        GetFilter = New Filter
        GetFilter.Name = tbFilterName.Text
        GetFilter.Helpfile = tbFilterHelpfile.Text
        GetFilter.Parameters.SetItems(lbParams.Items)

    End Function

    Private Sub lbFilters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbFilters.SelectedIndexChanged

        If BlockIndexChanged Then Exit Sub

        ' Raised before the first control is written, so the change events raised by the
        ' assignments below don't save into the newly selected filter.
        BlockSave = True
        Dim Filter As Filter = DirectCast(lbFilters.SelectedItem, Filter)

        If Not Filter Is Nothing Then
            ' Clearing the selection first keeps the previous filter's category item from staying
            ' selected when the new category text matches no item.
            cbFilterCategory.SelectedIndex = -1
            tbFilterName.Text = Filter.Name
            tbFilterHelpfile.Text = Filter.Helpfile
            cbFilterCategory.Text = Filter.Category
            tbFilterDescription.Text = Filter.Description
            lbParams.Items.Clear()
            ' A filter whose Parameters is Nothing shows an empty parameter list.
            If Not Filter.Parameters Is Nothing Then lbParams.Items.AddRange(Filter.Parameters.ToArray)
            tbColorspaces.Text = Join(Filter.Colorspaces.ToArray, vbCrLf)

            Select Case Filter.Type
                Case AviSynth.Type.bool : cbFilterType.Text = "Boolean"
                Case AviSynth.Type.clip : cbFilterType.Text = "Clip"
                Case AviSynth.Type.float : cbFilterType.Text = "Float"
                Case AviSynth.Type.int : cbFilterType.Text = "Integer"
                Case AviSynth.Type.string : cbFilterType.Text = "String"
                Case AviSynth.Type.variant : cbFilterType.Text = "Variant"
            End Select
        End If

        ' Selecting the first parameter loads it into the parameter fields. With no parameters the
        ' list stays empty and no parameter is selected.
        If lbParams.Items.Count > 0 Then lbParams.SelectedIndex = 0

        BlockSave = False

    End Sub

    Private Sub tbFilterDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFilterDescription.TextChanged

        ' Text longer than 400 characters only triggers the note and is still saved. Line breaks
        ' are also replaced by spaces; that replacement raises this handler again, and the second
        ' pass finds no CRLF.
        If tbFilterDescription.Text.Length > 400 OrElse StringHelp.Contains(tbFilterDescription.Text, vbCrLf) Then
            Message.Info(Res("Please don't use more than 400 characters or line breaks"), Application.ProductName)
            If StringHelp.Contains(tbFilterDescription.Text, vbCrLf) Then tbFilterDescription.Text = tbFilterDescription.Text.Replace(vbCrLf, " ")
        End If

        ' Save itself returns without writing while a selection is being loaded, so this handler
        ' needs no guard of its own.
        Save()

    End Sub

    Private Sub lbPlugins_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPlugins.SelectedIndexChanged

        If BlockIndexChanged Then Exit Sub

        BlockSave = True
        Dim Plugin As Plugin = DirectCast(lbPlugins.SelectedItem, Plugin)

        If Not Plugin Is Nothing Then
            tbPluginName.Text = Plugin.Name
            tbPluginDescription.Text = Plugin.Description
            lbFilters.Items.Clear()
            ' The filter list is emptied before it is refilled, so filters of the previously
            ' selected plugin don't remain.
            lbFilters.Items.AddRange(Plugin.Filters.ToArray)
        End If

        ' Selecting the first filter cascades into lbFilters_SelectedIndexChanged and from there
        ' to the parameters.
        If lbFilters.Items.Count > 0 Then lbFilters.SelectedIndex = 0

        BlockSave = False

    End Sub

    ''' <summary>
    ''' Builds a fresh Plugin from the name, description and current filter list shown in the
    ''' editor.
    ''' </summary>
    Private Function GetPlugin() As Plugin

        GetPlugin = New Plugin
        GetPlugin.Name = tbPluginName.Text
        GetPlugin.Filters.SetItems(lbFilters.Items)
        GetPlugin.Description = tbPluginDescription.Text

    End Function

    Private Sub tbPluginName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPluginName.TextChanged

        If BlockSave Then Exit Sub

        Save()

    End Sub

    Private Sub tbFilterName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFilterName.TextChanged

        If BlockSave Then Exit Sub

        Save()

    End Sub

    Private Sub tbParamName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamName.TextChanged

        If BlockSave Then Exit Sub

        Save()

    End Sub

    Private Sub tbPluginDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPluginDescription.TextChanged

        ' Only the length is checked here; line breaks are kept, unlike in the filter and
        ' parameter descriptions.
        If tbPluginDescription.Text.Length > 400 Then
            Message.Info(Res("Please don't use more than 400 characters or line breaks"), Application.ProductName)
        End If

        Save()

    End Sub

    Private Sub tbFilterHelpfile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFilterHelpfile.TextChanged

        Save()

    End Sub

    Private Sub cbGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilterCategory.SelectedIndexChanged

        Save()

    End Sub

    Private Sub cbOptional_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOptional.CheckedChanged

        ' A default applies only to an optional parameter, so its box is editable only while
        ' Optional is ticked.
        tbParamDefault.Enabled = cbOptional.Checked
        Save()

    End Sub

    Private Sub lbParams_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbParams.SelectedIndexChanged

        If BlockIndexChanged Then Exit Sub

        ' Raised for the same reason as in lbFilters_SelectedIndexChanged: the assignments below
        ' must not save into the parameter being loaded.
        BlockSave = True
        Dim Parameter As Parameter = DirectCast(lbParams.SelectedItem, Parameter)

        If Not Parameter Is Nothing Then
            tbParamName.Text = Parameter.Name
            cbOptional.Checked = Parameter.Optional
            cbParamList.Checked = Parameter.ParameterList
            tbParamDefault.Text = Parameter.Default
            ' Min, max and step are shown in the invariant culture, so the dot separator matches
            ' what Val reads back in Save. For example, 0.5 shows as "0.5" even where the system
            ' uses a comma.
            tbParamMin.Text = Parameter.Min.ToString(System.Globalization.NumberFormatInfo.InvariantInfo)
            tbParamMax.Text = Parameter.Max.ToString(System.Globalization.NumberFormatInfo.InvariantInfo)
            tbParamStep.Text = Parameter.Step.ToString(System.Globalization.NumberFormatInfo.InvariantInfo)
            ' Items are shown one per line, the form that Save splits on CRLF again.
            tbParamItems.Text = Join(Parameter.Items.ToArray, vbCrLf)
            tbParamDescription.Text = Parameter.Description

            Select Case Parameter.Type
                Case AviSynth.Type.bool : cbParameterType.Text = "Boolean"
                Case AviSynth.Type.clip : cbParameterType.Text = "Clip"
                Case AviSynth.Type.float : cbParameterType.Text = "Float"
                Case AviSynth.Type.int : cbParameterType.Text = "Integer"
                Case AviSynth.Type.string : cbParameterType.Text = "String"
                Case AviSynth.Type.variant : cbParameterType.Text = "Variant"
            End Select
        End If

        BlockSave = False

    End Sub

    Private Sub FilterEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The question is asked on every close. Yes writes the files only if Save has run, No
        ' closes without writing, and Cancel keeps the form open.
        Dim Reply As DialogResult = MessageBox.Show(Res("Save Changes?"), Res("Save"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

        If Changed AndAlso Reply = DialogResult.Yes Then
            SaveDescr()
        ElseIf Reply = DialogResult.Cancel Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Writes one indented UTF-8 XML file for every plugin in lbPlugins, edited or not. Each file
    ''' holds a plugin element with its name and description, then a filters element with one filter
    ''' element per filter. Each filter element holds its colorspaces and a parameters element.
    ''' </summary>
    Private Sub SaveDescr()

        For Each Plugin As Plugin In lbPlugins.Items

            ' One file per plugin; an existing file of that name is overwritten.
            Dim xtw As New System.Xml.XmlTextWriter(GetDescrPath(Plugin.Name), System.Text.Encoding.UTF8)

            xtw.Formatting = Xml.Formatting.Indented
            xtw.WriteStartDocument()
            ' The comment records the version of the description format.
            xtw.WriteComment("AviSynth plugin description version 1.1")
            xtw.WriteStartElement("plugin")
            xtw.WriteAttributeString("name", Plugin.Name)
            xtw.WriteElementString("description", Plugin.Description)
            xtw.WriteStartElement("filters")

            For Each Filter As Filter In Plugin.Filters

                xtw.WriteStartElement("filter")
                xtw.WriteAttributeString("name", Filter.Name)
                xtw.WriteAttributeString("category", Filter.Category)
                xtw.WriteAttributeString("helpfile", Filter.Helpfile)
                ' Types are written by their enum member name through ToString; the booleans
                ' further down are written as "True" or "False".
                xtw.WriteAttributeString("type", Filter.Type.ToString)
                xtw.WriteElementString("description", Filter.Description)

                ' The colorspaces element is left out only when the collection is Nothing; an
                ' empty collection still writes an empty element.
                If Not Filter.Colorspaces Is Nothing Then

                    xtw.WriteStartElement("colorspaces")

                    For Each Colorspace As String In Filter.Colorspaces
                        xtw.WriteElementString("colorspace", Colorspace)
                    Next

                    xtw.WriteEndElement()

                End If

                ' The parameters element is always written, even for a filter with no parameters.
                xtw.WriteStartElement("parameters")

                For Each Parameter As Parameter In Filter.Parameters

                    xtw.WriteStartElement("parameter")
                    xtw.WriteAttributeString("name", Parameter.Name)
                    xtw.WriteAttributeString("type", Parameter.Type.ToString)
                    xtw.WriteAttributeString("default", Parameter.Default)
                    ' Numbers use the invariant culture so a file reads the same on any system:
                    ' 0.5 is written as "0.5", never "0,5".
                    xtw.WriteAttributeString("max", Parameter.Max.ToString(System.Globalization.NumberFormatInfo.InvariantInfo))
                    xtw.WriteAttributeString("min", Parameter.Min.ToString(System.Globalization.NumberFormatInfo.InvariantInfo))
                    xtw.WriteAttributeString("step", Parameter.Step.ToString(System.Globalization.NumberFormatInfo.InvariantInfo))
                    xtw.WriteAttributeString("optional", Parameter.Optional.ToString)
                    xtw.WriteAttributeString("paramList", Parameter.ParameterList.ToString)
                    xtw.WriteElementString("description", Parameter.Description)

                    If Not Parameter.Items Is Nothing Then

                        xtw.WriteStartElement("items")

                        For Each Item As String In Parameter.Items
                            xtw.WriteElementString("item", Item)
                        Next

                        xtw.WriteEndElement()

                    End If

                    xtw.WriteEndElement()

                Next

                ' Closes parameters; the next end element closes filter.
                xtw.WriteEndElement()
                xtw.WriteEndElement()

            Next

            ' Closes filters; the next end element closes plugin.
            xtw.WriteEndElement()
            xtw.WriteEndElement()
            xtw.WriteEndDocument()
            ' Each writer is flushed and closed before the next plugin, so every file is complete
            ' before the loop moves on.
            xtw.Flush()
            xtw.Close()

        Next

    End Sub

    ''' <summary>
    ''' Set by every Save and never cleared. The Closing handler writes the files only when it is
    ''' set.
    ''' </summary>
    Dim Changed As Boolean

    ''' <summary>
    ''' The description file of a plugin, named after the plugin, in FilterDefs under the startup
    ''' folder. Characters a file name can't hold (as in the placeholder "???") become "_".
    ''' </summary>
    Private Function GetDescrPath(ByVal pluginName As String) As String
        Return CommonDirs.Startup & "FilterDefs\" & String.Join("_", pluginName.Split(IO.Path.GetInvalidFileNameChars)) & ".xml"
    End Function

    ''' <summary>
    ''' Toggles a Boolean default: "true" becomes "false", and any other text, including "True" or
    ''' an empty box, becomes "true". The new text raises TextChanged, which saves it.
    ''' </summary>
    Private Sub tbDefault_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamDefault.DoubleClick

        If cbParameterType.Text = "Boolean" Then

            If tbParamDefault.Text = "true" Then
                tbParamDefault.Text = "false"
            Else
                tbParamDefault.Text = "true"
            End If

        End If

    End Sub

    Private Sub tbParamItems_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamItems.TextChanged

        ' A space is taken to mean several items on one line. The note is shown, but the text is
        ' still saved as typed.
        If StringHelp.Contains(tbParamItems.Text, " ") Then
            Message.Info(Res("Please enter one item each line"), Application.ProductName)
        End If

        Save()

    End Sub

    Private Sub tbParamDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamDescription.TextChanged

        ' Handled like the filter description: over 400 characters only shows the note, and line
        ' breaks become spaces.
        If tbParamDescription.Text.Length > 400 OrElse StringHelp.Contains(tbParamDescription.Text, vbCrLf) Then
            Message.Info(Res("Please don't use more than 400 characters or line breaks"), Application.ProductName)
            If StringHelp.Contains(tbParamDescription.Text, vbCrLf) Then tbParamDescription.Text = tbParamDescription.Text.Replace(vbCrLf, " ")
        End If

        Save()

    End Sub

    Private Sub tbParamDefault_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamDefault.TextChanged

        ' Only an Integer or Float default typed by the user is kept to a number; Boolean, String
        ' and the other defaults, and a default shown by lbParams_SelectedIndexChanged, stay as
        ' they are. Replacing empty text with "0" raises this handler again, and that pass saves.
        If Not BlockSave AndAlso (cbParameterType.Text = "Integer" OrElse cbParameterType.Text = "Float") Then
            TextBoxHelp.ValidateFloat(tbParamDefault, ".")
            If tbParamDefault.Text = "" Then tbParamDefault.Text = "0"
        End If

        Save()

    End Sub

    Private Sub tbParamMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamMin.TextChanged

        TextBoxHelp.ValidateFloat(tbParamMin, ".")
        ' An emptied box gets "0" written back, which raises this handler again, so the saved
        ' minimum is 0 rather than a blank.
        If tbParamMin.Text = "" Then tbParamMin.Text = "0"

        Save()

    End Sub

    Private Sub tbParamMax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamMax.TextChanged

        TextBoxHelp.ValidateFloat(tbParamMax, ".")
        ' Empty text becomes "0", as for the minimum.
        If tbParamMax.Text = "" Then tbParamMax.Text = "0"

        Save()

    End Sub

    Private Sub tbParamStep_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParamStep.TextChanged

        TextBoxHelp.ValidateFloat(tbParamStep, ".")
        ' Empty text becomes "0", as for the minimum.
        If tbParamStep.Text = "" Then tbParamStep.Text = "0"

        Save()

    End Sub

    Private Sub miExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miExit.Click

        ' Closing the form raises FilterEditor_Closing with its save question.
        Close()

    End Sub

    Private Sub cbParameterType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbParameterType.SelectedIndexChanged

        ' Integer and Float parameters get the numeric settings page, String gets its own page,
        ' and Boolean, Clip and Variant hide the group.
        If cbParameterType.Text = "Integer" OrElse cbParameterType.Text = "Float" Then
            gbcParameters.Visible = True
            gbcParameters.ActivePage = cgbIntFloat
        ElseIf cbParameterType.Text = "String" Then
            gbcParameters.Visible = True
            gbcParameters.ActivePage = cgbString
        Else
            gbcParameters.Visible = False
        End If

        Save()

    End Sub

    Private Sub tbColorspaces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbColorspaces.TextChanged

        ' Treated like the parameter items: a space triggers the note, but the text is still
        ' saved.
        If StringHelp.Contains(tbColorspaces.Text, " ") Then
            Message.Info(Res("Please enter one item each line"), Application.ProductName)
        End If

        Save()

    End Sub

    Private Sub bUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bUp.Click

        ' After the move, Save sets the filter's Parameters from lbParams, so the new order is
        ' what SaveDescr writes.
        ListBoxHelp.MoveSelectedItemUp(lbParams)
        Save()

    End Sub

    Private Sub bDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bDown.Click

        ListBoxHelp.MoveSelectedItemDown(lbParams)
        Save()

    End Sub

    Private Sub miNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNew.Click

        ' One context menu serves all three lists. SourceControl, the list the menu was opened on,
        ' decides which level gets the new item.
        Dim mi = DirectCast(sender, MenuItem)
        Dim cm = DirectCast(mi.Parent, ContextMenu)

        If cm.SourceControl Is lbPlugins Then
            NewPlugin()
        ElseIf cm.SourceControl Is lbFilters Then
            NewFilter()
        ElseIf cm.SourceControl Is lbParams Then
            NewParam()
        End If

    End Sub

    ''' <summary>
    ''' Adds and selects a plugin named "???"; the selection loads its empty filter list. NewFilter
    ''' then gives it a first filter and parameter.
    ''' </summary>
    Private Sub NewPlugin()

        Dim Plugin As New Plugin
        Plugin.Name = "???"
        lbPlugins.Items.Add(Plugin)
        lbPlugins.SelectedItem = Plugin
        NewFilter()

    End Sub

    ''' <summary>
    ''' Adds and selects a filter named "???"; the selection loads its empty parameter list.
    ''' NewParam then adds a first parameter.
    ''' </summary>
    Private Sub NewFilter()

        Dim Filter As New Filter
        Filter.Name = "???"
        lbFilters.Items.Add(Filter)
        lbFilters.SelectedItem = Filter
        NewParam()

    End Sub

    ''' <summary>
    ''' The Save at the end completes the chain: it writes lbParams into the selected filter's
    ''' Parameters and lbFilters into the selected plugin's Filters. A new filter or plugin becomes
    ''' part of its parent only at this point.
    ''' </summary>
    Private Sub NewParam()

        Dim Parameter As New Parameter
        Parameter.Name = "???"
        lbParams.Items.Add(Parameter)
        lbParams.SelectedItem = Parameter
        Save()

    End Sub

    Private Sub miDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDelete.Click

        ' Nothing is removed unless the user confirms with OK.
        If Message.Question(Res("Please confirm to delete"), Res("Delete"), MessageBoxButtons.OKCancel) = DialogResult.OK Then

            Dim mi = DirectCast(sender, MenuItem)
            Dim cm = DirectCast(mi.Parent, ContextMenu)

            If cm.SourceControl Is lbPlugins Then
                ' The plugin's description file is removed from disk immediately. Other edits
                ' reach disk only through SaveDescr when the form closes.
                FileHelp.Delete(GetDescrPath(lbPlugins.Text))
                lbParams.Items.Clear()
                lbFilters.Items.Clear()
                ListBoxHelp.DeleteSelectedItem(lbPlugins)
                Save()
            ElseIf cm.SourceControl Is lbFilters Then
                ' The deleted filter's parameters are cleared from view. Save then sets the
                ' plugin's Filters from what remains in lbFilters.
                lbParams.Items.Clear()
                ListBoxHelp.DeleteSelectedItem(lbFilters)
                Save()
            ElseIf cm.SourceControl Is lbParams Then
                ' Save then sets the filter's Parameters from the remaining items.
                ListBoxHelp.DeleteSelectedItem(lbParams)
                Save()
            End If

        End If

    End Sub

    Private Sub cbParamList_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbParamList.CheckedChanged

        ' Like the other fields, the flag is saved on every change, and Save reads all fields at
        ' once.
        Save()

    End Sub

End Class
