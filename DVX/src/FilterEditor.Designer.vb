Partial Class FilterEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbOptional As System.Windows.Forms.CheckBox
    Friend WithEvents labHelpfile As System.Windows.Forms.Label
    Friend WithEvents tbFilterName As System.Windows.Forms.TextBox
    Friend WithEvents tbFilterHelpfile As System.Windows.Forms.TextBox
    Friend WithEvents tbFilterDescription As System.Windows.Forms.TextBox
    Friend WithEvents lbFilters As System.Windows.Forms.ListBox
    Friend WithEvents lbParams As System.Windows.Forms.ListBox
    Friend WithEvents tbParamItems As System.Windows.Forms.TextBox
    Friend WithEvents lbPlugins As System.Windows.Forms.ListBox
    Friend WithEvents tbPluginName As System.Windows.Forms.TextBox
    Friend WithEvents tbParamName As System.Windows.Forms.TextBox
    Friend WithEvents tbParamMin As System.Windows.Forms.TextBox
    Friend WithEvents tbParamMax As System.Windows.Forms.TextBox
    Friend WithEvents tbParamStep As System.Windows.Forms.TextBox
    Friend WithEvents lbPluginName As System.Windows.Forms.Label
    Friend WithEvents lbFilterName As System.Windows.Forms.Label
    Friend WithEvents lbParamName As System.Windows.Forms.Label
    Friend WithEvents lbItems As System.Windows.Forms.Label
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents cbFilterCategory As System.Windows.Forms.ComboBox
    Friend WithEvents tbParamDescription As System.Windows.Forms.TextBox
    Friend WithEvents lbPluginDescription As System.Windows.Forms.Label
    Friend WithEvents lbFilterDescription As System.Windows.Forms.Label
    Friend WithEvents lbParamDescription As System.Windows.Forms.Label
    Friend WithEvents tbParamDefault As System.Windows.Forms.TextBox
    Friend WithEvents tbPluginDescription As System.Windows.Forms.TextBox
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents lbFilterCategory As System.Windows.Forms.Label
    Friend WithEvents lbFilterType As System.Windows.Forms.Label
    Friend WithEvents lbParameterType As System.Windows.Forms.Label
    Friend WithEvents lbParmDefault As System.Windows.Forms.Label
    Friend WithEvents tbColorspaces As System.Windows.Forms.TextBox
    Friend WithEvents lbColorspaces As System.Windows.Forms.Label
    Friend WithEvents TheMainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents gbParms As System.Windows.Forms.GroupBox
    Friend WithEvents gbcParameters As GroupBoxContainer
    Friend WithEvents cgbString As GroupBoxContainer.Page
    Friend cgbIntFloat As GroupBoxContainer.Page
    Friend WithEvents l_ParamMax As System.Windows.Forms.Label
    Friend WithEvents l_ParamStep As System.Windows.Forms.Label
    Friend WithEvents l_ParamMin As System.Windows.Forms.Label
    Friend WithEvents gbFilter As System.Windows.Forms.GroupBox
    Friend WithEvents gbPlugin As System.Windows.Forms.GroupBox
    Friend WithEvents bUp As System.Windows.Forms.Button
    Friend WithEvents bDown As System.Windows.Forms.Button
    Friend WithEvents cmListBox As System.Windows.Forms.ContextMenu
    Friend WithEvents miNew As System.Windows.Forms.MenuItem
    Friend WithEvents miDelete As System.Windows.Forms.MenuItem
    Friend WithEvents cbParamList As System.Windows.Forms.CheckBox
    Friend WithEvents cbParameterType As System.Windows.Forms.ComboBox
    Friend WithEvents cbFilterType As System.Windows.Forms.ComboBox
    Friend WithEvents ControlTranslationProvider1 As DVX.ControlTranslationProvider
    Friend WithEvents MenuItemTranslationProvider1 As DVX.MenuItemTranslationProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tbFilterName = New System.Windows.Forms.TextBox
        Me.gbParms = New System.Windows.Forms.GroupBox
        Me.cbParamList = New System.Windows.Forms.CheckBox
        Me.bDown = New System.Windows.Forms.Button
        Me.bUp = New System.Windows.Forms.Button
        Me.gbcParameters = New GroupBoxContainer
        Me.cgbString = New GroupBoxContainer.Page
        Me.lbItems = New System.Windows.Forms.Label
        Me.tbParamItems = New System.Windows.Forms.TextBox
        Me.cgbIntFloat = New GroupBoxContainer.Page
        Me.tbParamStep = New System.Windows.Forms.TextBox
        Me.l_ParamMax = New System.Windows.Forms.Label
        Me.l_ParamStep = New System.Windows.Forms.Label
        Me.tbParamMin = New System.Windows.Forms.TextBox
        Me.l_ParamMin = New System.Windows.Forms.Label
        Me.tbParamMax = New System.Windows.Forms.TextBox
        Me.cbParameterType = New System.Windows.Forms.ComboBox
        Me.lbParameterType = New System.Windows.Forms.Label
        Me.lbParamDescription = New System.Windows.Forms.Label
        Me.tbParamDescription = New System.Windows.Forms.TextBox
        Me.lbParamName = New System.Windows.Forms.Label
        Me.lbParams = New System.Windows.Forms.ListBox
        Me.cmListBox = New System.Windows.Forms.ContextMenu
        Me.miNew = New System.Windows.Forms.MenuItem
        Me.miDelete = New System.Windows.Forms.MenuItem
        Me.lbParmDefault = New System.Windows.Forms.Label
        Me.tbParamName = New System.Windows.Forms.TextBox
        Me.cbOptional = New System.Windows.Forms.CheckBox
        Me.tbParamDefault = New System.Windows.Forms.TextBox
        Me.gbFilter = New System.Windows.Forms.GroupBox
        Me.tbColorspaces = New System.Windows.Forms.TextBox
        Me.lbColorspaces = New System.Windows.Forms.Label
        Me.cbFilterType = New System.Windows.Forms.ComboBox
        Me.lbFilterType = New System.Windows.Forms.Label
        Me.lbFilterDescription = New System.Windows.Forms.Label
        Me.lbFilterName = New System.Windows.Forms.Label
        Me.lbFilters = New System.Windows.Forms.ListBox
        Me.lbFilterCategory = New System.Windows.Forms.Label
        Me.cbFilterCategory = New System.Windows.Forms.ComboBox
        Me.labHelpfile = New System.Windows.Forms.Label
        Me.tbFilterHelpfile = New System.Windows.Forms.TextBox
        Me.tbFilterDescription = New System.Windows.Forms.TextBox
        Me.tbPluginDescription = New System.Windows.Forms.TextBox
        Me.gbPlugin = New System.Windows.Forms.GroupBox
        Me.lbPluginDescription = New System.Windows.Forms.Label
        Me.lbPluginName = New System.Windows.Forms.Label
        Me.tbPluginName = New System.Windows.Forms.TextBox
        Me.lbPlugins = New System.Windows.Forms.ListBox
        Me.TheMainMenu = New System.Windows.Forms.MainMenu
        Me.miFile = New System.Windows.Forms.MenuItem
        Me.miExit = New System.Windows.Forms.MenuItem
        Me.ControlTranslationProvider1 = New DVX.ControlTranslationProvider
        Me.MenuItemTranslationProvider1 = New DVX.MenuItemTranslationProvider
        Me.gbParms.SuspendLayout()
        Me.gbcParameters.SuspendLayout()
        Me.cgbString.SuspendLayout()
        Me.cgbIntFloat.SuspendLayout()
        Me.gbFilter.SuspendLayout()
        Me.gbPlugin.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbFilterName
        '
        Me.tbFilterName.Location = New System.Drawing.Point(232, 16)
        Me.tbFilterName.Name = "tbFilterName"
        Me.tbFilterName.Size = New System.Drawing.Size(136, 20)
        Me.tbFilterName.TabIndex = 1
        Me.tbFilterName.Text = ""
        '
        'gbParms
        '
        Me.gbParms.Controls.Add(Me.cbParamList)
        Me.gbParms.Controls.Add(Me.bDown)
        Me.gbParms.Controls.Add(Me.bUp)
        Me.gbParms.Controls.Add(Me.gbcParameters)
        Me.gbParms.Controls.Add(Me.cbParameterType)
        Me.gbParms.Controls.Add(Me.lbParameterType)
        Me.gbParms.Controls.Add(Me.lbParamDescription)
        Me.gbParms.Controls.Add(Me.tbParamDescription)
        Me.gbParms.Controls.Add(Me.lbParamName)
        Me.gbParms.Controls.Add(Me.lbParams)
        Me.gbParms.Controls.Add(Me.lbParmDefault)
        Me.gbParms.Controls.Add(Me.tbParamName)
        Me.gbParms.Controls.Add(Me.cbOptional)
        Me.gbParms.Controls.Add(Me.tbParamDefault)
        Me.gbParms.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbParms.Location = New System.Drawing.Point(8, 344)
        Me.gbParms.Name = "gbParms"
        Me.gbParms.Size = New System.Drawing.Size(744, 240)
        Me.gbParms.TabIndex = 5
        Me.gbParms.TabStop = False
        Me.gbParms.Text = "Parameter"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbParms, "Parameter")
        '
        'cbParamList
        '
        Me.cbParamList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbParamList.Location = New System.Drawing.Point(232, 96)
        Me.cbParamList.Name = "cbParamList"
        Me.cbParamList.Size = New System.Drawing.Size(136, 16)
        Me.cbParamList.TabIndex = 32
        Me.cbParamList.Text = "Parameterlist"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbParamList, "Parameterlist")
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.cbParamList, "For list arguments like multible source files etc.")
        '
        'bDown
        '
        Me.bDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDown.Location = New System.Drawing.Point(8, 208)
        Me.bDown.Name = "bDown"
        Me.bDown.Size = New System.Drawing.Size(128, 24)
        Me.bDown.TabIndex = 31
        Me.bDown.Text = "Down"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bDown, "Down")
        '
        'bUp
        '
        Me.bUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bUp.Location = New System.Drawing.Point(8, 176)
        Me.bUp.Name = "bUp"
        Me.bUp.Size = New System.Drawing.Size(128, 24)
        Me.bUp.TabIndex = 30
        Me.bUp.Text = "Up"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.bUp, "Up")
        '
        'gbcParameters
        '
        Me.gbcParameters.ActivePage = Me.cgbString
        Me.gbcParameters.Controls.Add(Me.cgbString)
        Me.gbcParameters.Controls.Add(Me.cgbIntFloat)
        Me.gbcParameters.Location = New System.Drawing.Point(144, 120)
        Me.gbcParameters.Name = "gbcParameters"
        Me.gbcParameters.Size = New System.Drawing.Size(224, 112)
        Me.gbcParameters.TabIndex = 29
        '
        'cgbString
        '
        Me.cgbString.Controls.Add(Me.lbItems)
        Me.cgbString.Controls.Add(Me.tbParamItems)
        Me.cgbString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cgbString.GroupBoxContainer = Me.gbcParameters
        Me.cgbString.Location = New System.Drawing.Point(0, 0)
        Me.cgbString.Name = "cgbString"
        Me.cgbString.Size = New System.Drawing.Size(224, 112)
        Me.cgbString.TabIndex = 0
        Me.cgbString.TabStop = False
        Me.cgbString.Text = "String"
        Me.cgbString.Visible = False
        '
        'lbItems
        '
        Me.lbItems.Location = New System.Drawing.Point(8, 16)
        Me.lbItems.Name = "lbItems"
        Me.lbItems.Size = New System.Drawing.Size(80, 16)
        Me.lbItems.TabIndex = 1
        Me.lbItems.Text = "Items:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbItems, "Items:")
        '
        'tbParamItems
        '
        Me.tbParamItems.Location = New System.Drawing.Point(88, 16)
        Me.tbParamItems.Multiline = True
        Me.tbParamItems.Name = "tbParamItems"
        Me.tbParamItems.Size = New System.Drawing.Size(128, 88)
        Me.tbParamItems.TabIndex = 0
        Me.tbParamItems.Text = ""
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbParamItems, "Please enter one item each line")
        Me.tbParamItems.WordWrap = False
        '
        'cgbIntFloat
        '
        Me.cgbIntFloat.Controls.Add(Me.tbParamStep)
        Me.cgbIntFloat.Controls.Add(Me.l_ParamMax)
        Me.cgbIntFloat.Controls.Add(Me.l_ParamStep)
        Me.cgbIntFloat.Controls.Add(Me.tbParamMin)
        Me.cgbIntFloat.Controls.Add(Me.l_ParamMin)
        Me.cgbIntFloat.Controls.Add(Me.tbParamMax)
        Me.cgbIntFloat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cgbIntFloat.GroupBoxContainer = Me.gbcParameters
        Me.cgbIntFloat.Location = New System.Drawing.Point(0, 0)
        Me.cgbIntFloat.Name = "cgbIntFloat"
        Me.cgbIntFloat.Size = New System.Drawing.Size(224, 112)
        Me.cgbIntFloat.TabIndex = 1
        Me.cgbIntFloat.TabStop = False
        Me.cgbIntFloat.Text = "Integer"
        Me.cgbIntFloat.Visible = False
        '
        'tbParamStep
        '
        Me.tbParamStep.Location = New System.Drawing.Point(96, 72)
        Me.tbParamStep.Name = "tbParamStep"
        Me.tbParamStep.Size = New System.Drawing.Size(40, 20)
        Me.tbParamStep.TabIndex = 18
        Me.tbParamStep.Text = ""
        Me.tbParamStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'l_ParamMax
        '
        Me.l_ParamMax.Location = New System.Drawing.Point(16, 51)
        Me.l_ParamMax.Name = "l_ParamMax"
        Me.l_ParamMax.Size = New System.Drawing.Size(80, 16)
        Me.l_ParamMax.TabIndex = 20
        Me.l_ParamMax.Text = "Maximum"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.l_ParamMax, "Maximum")
        '
        'l_ParamStep
        '
        Me.l_ParamStep.Location = New System.Drawing.Point(16, 75)
        Me.l_ParamStep.Name = "l_ParamStep"
        Me.l_ParamStep.Size = New System.Drawing.Size(80, 16)
        Me.l_ParamStep.TabIndex = 21
        Me.l_ParamStep.Text = "Step"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.l_ParamStep, "Step")
        '
        'tbParamMin
        '
        Me.tbParamMin.Location = New System.Drawing.Point(96, 24)
        Me.tbParamMin.Name = "tbParamMin"
        Me.tbParamMin.Size = New System.Drawing.Size(40, 20)
        Me.tbParamMin.TabIndex = 16
        Me.tbParamMin.Text = ""
        Me.tbParamMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'l_ParamMin
        '
        Me.l_ParamMin.Location = New System.Drawing.Point(16, 27)
        Me.l_ParamMin.Name = "l_ParamMin"
        Me.l_ParamMin.Size = New System.Drawing.Size(80, 16)
        Me.l_ParamMin.TabIndex = 19
        Me.l_ParamMin.Text = "Minimum"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.l_ParamMin, "Minimum")
        '
        'tbParamMax
        '
        Me.tbParamMax.Location = New System.Drawing.Point(96, 48)
        Me.tbParamMax.Name = "tbParamMax"
        Me.tbParamMax.Size = New System.Drawing.Size(40, 20)
        Me.tbParamMax.TabIndex = 17
        Me.tbParamMax.Text = ""
        Me.tbParamMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbParameterType
        '
        Me.cbParameterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParameterType.Location = New System.Drawing.Point(232, 40)
        Me.cbParameterType.Name = "cbParameterType"
        Me.cbParameterType.Size = New System.Drawing.Size(136, 21)
        Me.cbParameterType.Sorted = True
        Me.cbParameterType.TabIndex = 28
        '
        'lbParameterType
        '
        Me.lbParameterType.Location = New System.Drawing.Point(144, 43)
        Me.lbParameterType.Name = "lbParameterType"
        Me.lbParameterType.Size = New System.Drawing.Size(88, 16)
        Me.lbParameterType.TabIndex = 27
        Me.lbParameterType.Text = "Type:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbParameterType, "Type:")
        '
        'lbParamDescription
        '
        Me.lbParamDescription.Location = New System.Drawing.Point(376, 20)
        Me.lbParamDescription.Name = "lbParamDescription"
        Me.lbParamDescription.Size = New System.Drawing.Size(176, 16)
        Me.lbParamDescription.TabIndex = 26
        Me.lbParamDescription.Text = "Description:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbParamDescription, "Description:")
        '
        'tbParamDescription
        '
        Me.tbParamDescription.Location = New System.Drawing.Point(376, 40)
        Me.tbParamDescription.Multiline = True
        Me.tbParamDescription.Name = "tbParamDescription"
        Me.tbParamDescription.Size = New System.Drawing.Size(360, 88)
        Me.tbParamDescription.TabIndex = 25
        Me.tbParamDescription.Text = ""
        '
        'lbParamName
        '
        Me.lbParamName.Location = New System.Drawing.Point(144, 19)
        Me.lbParamName.Name = "lbParamName"
        Me.lbParamName.Size = New System.Drawing.Size(88, 16)
        Me.lbParamName.TabIndex = 22
        Me.lbParamName.Text = "Name:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbParamName, "Name:")
        '
        'lbParams
        '
        Me.lbParams.ContextMenu = Me.cmListBox
        Me.lbParams.Location = New System.Drawing.Point(8, 18)
        Me.lbParams.Name = "lbParams"
        Me.lbParams.Size = New System.Drawing.Size(128, 147)
        Me.lbParams.TabIndex = 14
        '
        'cmListBox
        '
        Me.cmListBox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNew, Me.miDelete})
        '
        'miNew
        '
        Me.miNew.Index = 0
        Me.miNew.Text = "New"
        Me.MenuItemTranslationProvider1.SetText_MenuItemTranslationProvider(Me.miNew, "New")
        '
        'miDelete
        '
        Me.miDelete.Index = 1
        Me.miDelete.Text = "Delete"
        Me.MenuItemTranslationProvider1.SetText_MenuItemTranslationProvider(Me.miDelete, "Delete")
        '
        'lbParmDefault
        '
        Me.lbParmDefault.Location = New System.Drawing.Point(144, 67)
        Me.lbParmDefault.Name = "lbParmDefault"
        Me.lbParmDefault.Size = New System.Drawing.Size(88, 16)
        Me.lbParmDefault.TabIndex = 13
        Me.lbParmDefault.Text = "Default Value:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbParmDefault, "Default Value:")
        '
        'tbParamName
        '
        Me.tbParamName.Location = New System.Drawing.Point(232, 16)
        Me.tbParamName.Name = "tbParamName"
        Me.tbParamName.Size = New System.Drawing.Size(136, 20)
        Me.tbParamName.TabIndex = 12
        Me.tbParamName.Text = ""
        '
        'cbOptional
        '
        Me.cbOptional.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbOptional.Location = New System.Drawing.Point(144, 96)
        Me.cbOptional.Name = "cbOptional"
        Me.cbOptional.Size = New System.Drawing.Size(88, 16)
        Me.cbOptional.TabIndex = 10
        Me.cbOptional.Text = "Optional"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.cbOptional, "Optional")
        '
        'tbParamDefault
        '
        Me.tbParamDefault.Enabled = False
        Me.tbParamDefault.Location = New System.Drawing.Point(232, 64)
        Me.tbParamDefault.Name = "tbParamDefault"
        Me.tbParamDefault.Size = New System.Drawing.Size(136, 20)
        Me.tbParamDefault.TabIndex = 9
        Me.tbParamDefault.Text = ""
        '
        'gbFilter
        '
        Me.gbFilter.Controls.Add(Me.tbColorspaces)
        Me.gbFilter.Controls.Add(Me.lbColorspaces)
        Me.gbFilter.Controls.Add(Me.cbFilterType)
        Me.gbFilter.Controls.Add(Me.lbFilterType)
        Me.gbFilter.Controls.Add(Me.lbFilterDescription)
        Me.gbFilter.Controls.Add(Me.lbFilterName)
        Me.gbFilter.Controls.Add(Me.lbFilters)
        Me.gbFilter.Controls.Add(Me.lbFilterCategory)
        Me.gbFilter.Controls.Add(Me.cbFilterCategory)
        Me.gbFilter.Controls.Add(Me.labHelpfile)
        Me.gbFilter.Controls.Add(Me.tbFilterHelpfile)
        Me.gbFilter.Controls.Add(Me.tbFilterDescription)
        Me.gbFilter.Controls.Add(Me.tbFilterName)
        Me.gbFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbFilter.Location = New System.Drawing.Point(8, 152)
        Me.gbFilter.Name = "gbFilter"
        Me.gbFilter.Size = New System.Drawing.Size(744, 184)
        Me.gbFilter.TabIndex = 6
        Me.gbFilter.TabStop = False
        Me.gbFilter.Text = "Filter"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbFilter, "Filter")
        '
        'tbColorspaces
        '
        Me.tbColorspaces.Location = New System.Drawing.Point(232, 112)
        Me.tbColorspaces.Multiline = True
        Me.tbColorspaces.Name = "tbColorspaces"
        Me.tbColorspaces.Size = New System.Drawing.Size(136, 64)
        Me.tbColorspaces.TabIndex = 16
        Me.tbColorspaces.Text = ""
        Me.ControlTranslationProvider1.SetToolTip_ControlTranslationProvider(Me.tbColorspaces, "Please enter one item each line")
        '
        'lbColorspaces
        '
        Me.lbColorspaces.Location = New System.Drawing.Point(144, 117)
        Me.lbColorspaces.Name = "lbColorspaces"
        Me.lbColorspaces.Size = New System.Drawing.Size(88, 16)
        Me.lbColorspaces.TabIndex = 15
        Me.lbColorspaces.Text = "Colorspaces:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbColorspaces, "Colorspaces:")
        '
        'cbFilterType
        '
        Me.cbFilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilterType.Location = New System.Drawing.Point(232, 40)
        Me.cbFilterType.Name = "cbFilterType"
        Me.cbFilterType.Size = New System.Drawing.Size(136, 21)
        Me.cbFilterType.Sorted = True
        Me.cbFilterType.TabIndex = 14
        '
        'lbFilterType
        '
        Me.lbFilterType.Location = New System.Drawing.Point(144, 43)
        Me.lbFilterType.Name = "lbFilterType"
        Me.lbFilterType.Size = New System.Drawing.Size(88, 16)
        Me.lbFilterType.TabIndex = 13
        Me.lbFilterType.Text = "Type:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbFilterType, "Type:")
        '
        'lbFilterDescription
        '
        Me.lbFilterDescription.Location = New System.Drawing.Point(376, 20)
        Me.lbFilterDescription.Name = "lbFilterDescription"
        Me.lbFilterDescription.Size = New System.Drawing.Size(168, 16)
        Me.lbFilterDescription.TabIndex = 12
        Me.lbFilterDescription.Text = "Description:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbFilterDescription, "Description:")
        '
        'lbFilterName
        '
        Me.lbFilterName.Location = New System.Drawing.Point(144, 19)
        Me.lbFilterName.Name = "lbFilterName"
        Me.lbFilterName.Size = New System.Drawing.Size(88, 16)
        Me.lbFilterName.TabIndex = 11
        Me.lbFilterName.Text = "Name:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbFilterName, "Name:")
        '
        'lbFilters
        '
        Me.lbFilters.ContextMenu = Me.cmListBox
        Me.lbFilters.Location = New System.Drawing.Point(8, 16)
        Me.lbFilters.Name = "lbFilters"
        Me.lbFilters.Size = New System.Drawing.Size(128, 160)
        Me.lbFilters.Sorted = True
        Me.lbFilters.TabIndex = 10
        '
        'lbFilterCategory
        '
        Me.lbFilterCategory.Location = New System.Drawing.Point(144, 67)
        Me.lbFilterCategory.Name = "lbFilterCategory"
        Me.lbFilterCategory.Size = New System.Drawing.Size(88, 16)
        Me.lbFilterCategory.TabIndex = 9
        Me.lbFilterCategory.Text = "Category:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbFilterCategory, "Category:")
        '
        'cbFilterCategory
        '
        Me.cbFilterCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilterCategory.Location = New System.Drawing.Point(232, 64)
        Me.cbFilterCategory.MaxDropDownItems = 20
        Me.cbFilterCategory.Name = "cbFilterCategory"
        Me.cbFilterCategory.Size = New System.Drawing.Size(136, 21)
        Me.cbFilterCategory.Sorted = True
        Me.cbFilterCategory.TabIndex = 8
        '
        'labHelpfile
        '
        Me.labHelpfile.Location = New System.Drawing.Point(144, 91)
        Me.labHelpfile.Name = "labHelpfile"
        Me.labHelpfile.Size = New System.Drawing.Size(88, 16)
        Me.labHelpfile.TabIndex = 7
        Me.labHelpfile.Text = "Helpfile:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.labHelpfile, "Helpfile:")
        Me.labHelpfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbFilterHelpfile
        '
        Me.tbFilterHelpfile.Location = New System.Drawing.Point(232, 88)
        Me.tbFilterHelpfile.Name = "tbFilterHelpfile"
        Me.tbFilterHelpfile.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.tbFilterHelpfile.Size = New System.Drawing.Size(136, 20)
        Me.tbFilterHelpfile.TabIndex = 6
        Me.tbFilterHelpfile.Text = ""
        '
        'tbFilterDescription
        '
        Me.tbFilterDescription.Location = New System.Drawing.Point(376, 40)
        Me.tbFilterDescription.Multiline = True
        Me.tbFilterDescription.Name = "tbFilterDescription"
        Me.tbFilterDescription.Size = New System.Drawing.Size(360, 88)
        Me.tbFilterDescription.TabIndex = 2
        Me.tbFilterDescription.Text = ""
        '
        'tbPluginDescription
        '
        Me.tbPluginDescription.Location = New System.Drawing.Point(376, 40)
        Me.tbPluginDescription.Multiline = True
        Me.tbPluginDescription.Name = "tbPluginDescription"
        Me.tbPluginDescription.Size = New System.Drawing.Size(360, 88)
        Me.tbPluginDescription.TabIndex = 5
        Me.tbPluginDescription.Text = ""
        '
        'gbPlugin
        '
        Me.gbPlugin.Controls.Add(Me.lbPluginDescription)
        Me.gbPlugin.Controls.Add(Me.lbPluginName)
        Me.gbPlugin.Controls.Add(Me.tbPluginName)
        Me.gbPlugin.Controls.Add(Me.lbPlugins)
        Me.gbPlugin.Controls.Add(Me.tbPluginDescription)
        Me.gbPlugin.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPlugin.Location = New System.Drawing.Point(8, 8)
        Me.gbPlugin.Name = "gbPlugin"
        Me.gbPlugin.Size = New System.Drawing.Size(744, 136)
        Me.gbPlugin.TabIndex = 7
        Me.gbPlugin.TabStop = False
        Me.gbPlugin.Text = "Plugin"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.gbPlugin, "Plugin")
        '
        'lbPluginDescription
        '
        Me.lbPluginDescription.Location = New System.Drawing.Point(376, 20)
        Me.lbPluginDescription.Name = "lbPluginDescription"
        Me.lbPluginDescription.Size = New System.Drawing.Size(160, 16)
        Me.lbPluginDescription.TabIndex = 9
        Me.lbPluginDescription.Text = "Description:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbPluginDescription, "Description:")
        '
        'lbPluginName
        '
        Me.lbPluginName.Location = New System.Drawing.Point(144, 19)
        Me.lbPluginName.Name = "lbPluginName"
        Me.lbPluginName.Size = New System.Drawing.Size(88, 16)
        Me.lbPluginName.TabIndex = 8
        Me.lbPluginName.Text = "Name:"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me.lbPluginName, "Name:")
        '
        'tbPluginName
        '
        Me.tbPluginName.Location = New System.Drawing.Point(232, 16)
        Me.tbPluginName.Name = "tbPluginName"
        Me.tbPluginName.Size = New System.Drawing.Size(136, 20)
        Me.tbPluginName.TabIndex = 1
        Me.tbPluginName.Text = ""
        '
        'lbPlugins
        '
        Me.lbPlugins.ContextMenu = Me.cmListBox
        Me.lbPlugins.Location = New System.Drawing.Point(8, 16)
        Me.lbPlugins.Name = "lbPlugins"
        Me.lbPlugins.Size = New System.Drawing.Size(128, 108)
        Me.lbPlugins.Sorted = True
        Me.lbPlugins.TabIndex = 0
        '
        'TheMainMenu
        '
        Me.TheMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miExit})
        Me.miFile.Text = "File"
        Me.MenuItemTranslationProvider1.SetText_MenuItemTranslationProvider(Me.miFile, "File")
        '
        'miExit
        '
        Me.miExit.Index = 0
        Me.miExit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.miExit.Text = "Exit"
        Me.MenuItemTranslationProvider1.SetText_MenuItemTranslationProvider(Me.miExit, "Exit")
        '
        'FilterEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(762, 595)
        Me.Controls.Add(Me.gbPlugin)
        Me.Controls.Add(Me.gbFilter)
        Me.Controls.Add(Me.gbParms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Menu = Me.TheMainMenu
        Me.MinimizeBox = False
        Me.Name = "FilterEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filter Description Editor"
        Me.ControlTranslationProvider1.SetText_ControlTranslationProvider(Me, "Filter Description Editor")
        Me.gbParms.ResumeLayout(False)
        Me.gbcParameters.ResumeLayout(False)
        Me.cgbString.ResumeLayout(False)
        Me.cgbIntFloat.ResumeLayout(False)
        Me.gbFilter.ResumeLayout(False)
        Me.gbPlugin.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
