' Stacks Page group boxes inside a container and shows one of them at a time. Setting ActivePage
' hides every child, then shows the chosen page and brings it to the front. At design time,
' GroupBoxContainerDesigner offers an "Add Page" verb that creates a uniquely named Page through
' the designer host, links it back to the container and activates it. PageDesigner offers one
' "Select" verb per sibling page, each calling Page.Activate, which again goes through ActivePage.
Option Explicit On
Option Strict On
Imports System.Collections
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports DotNetHelp

<Designer(GetType(GroupBoxContainer.GroupBoxContainerDesigner))> _
Public Class GroupBoxContainer
    Inherits Control

    Private mActivePage As Page
    <Category("_ Properties"), Description("The active Page")> _
    Public Property ActivePage() As Page
        Get
            Return mActivePage
        End Get
        Set(ByVal Value As Page)
            ' Setting Nothing is ignored and leaves the current page shown.
            If Value Is Nothing Then Return
            ' Every child in Controls is cast to Page, so the container must hold only Page
            ' controls or this loop throws.
            For Each p As Page In Controls
                p.Visible = False
            Next

            ' At runtime the shown page is switched to the system flat style; in the designer its
            ' style is left as set.
            If Not DesignMode Then
                Value.FlatStyle = Windows.Forms.FlatStyle.System
            End If

            mActivePage = Value
            mActivePage.Visible = True
            mActivePage.BringToFront()
        End Set
    End Property

    Public Class GroupBoxContainerDesigner
        Inherits ParentControlDesigner

        Private mDesignerHost As IDesignerHost
        Private mVerbs As DesignerVerbCollection
        Private mGroupBoxContainer As GroupBoxContainer

        Public Sub New()
            mVerbs = New DesignerVerbCollection
            mVerbs.Add(New DesignerVerb("Add Page", AddressOf OnVerb))
        End Sub

        ''' <summary>
        ''' Tries Page1, Page2 and so on, and returns the first name the reference service does not
        ''' know. For example, with Page1 and Page2 present it returns Page3.
        ''' </summary>
        Public Function GetNewItemName() As String
            Dim index = 1
            Dim referenceService = CType(GetService(GetType(IReferenceService)), IReferenceService)
            Dim exists As Boolean
            Dim name As String
            Do
                name = "Page" & index.ToString
                exists = referenceService.GetReference(name) IsNot Nothing
                index += 1
            Loop While exists
            Return name
        End Function

        Public Sub OnVerb(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim name = GetNewItemName()
                ' Creating the page through the designer host registers it as a designed
                ' component, so it is sited and serialized with the form.
                Dim Page As Page = CType(mDesignerHost.CreateComponent(GetType(Page), name), Page)
                Page.Dock = DockStyle.Fill
                ' The page is linked back before it is added, so that its Activate and
                ' PageDesigner's verbs can reach the container.
                Page.GroupBoxContainer = mGroupBoxContainer
                mGroupBoxContainer.Controls.Add(Page)
                mGroupBoxContainer.ActivePage = Page
            Catch ex As Exception
                MessageBoxHelp.Show(ex.ToString, Application.ProductName, MessageBoxIcon.Error)
            End Try
        End Sub

        Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
            MyBase.Initialize(component)
            If TypeOf Control Is GroupBoxContainer Then
                mGroupBoxContainer = CType(Control, GroupBoxContainer)
                ' OnVerb uses both fields, so the verb works only after Initialize has run for a
                ' GroupBoxContainer.
                mDesignerHost = CType(GetService(GetType(IDesignerHost)), IDesignerHost)
            End If
        End Sub

        Public Overrides ReadOnly Property Verbs() As DesignerVerbCollection
            Get
                Return mVerbs
            End Get
        End Property
    End Class

    <Designer(GetType(PageDesigner)), ToolboxItem(False)> _
    Public Class Page
        Inherits GroupBox

        Private _GroupBoxContainer As GroupBoxContainer
        Public Property GroupBoxContainer() As GroupBoxContainer
            Get
                Return _GroupBoxContainer
            End Get
            Set(ByVal Value As GroupBoxContainer)
                _GroupBoxContainer = Value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
            ' A page starts with its visibility equal to DesignMode at construction; ActivePage
            ' later makes the selected page visible.
            Visible = DesignMode
        End Sub
        Public Sub Activate()
            ' Requires GroupBoxContainer to be set, as the Add Page verb does.
            _GroupBoxContainer.ActivePage = Me
        End Sub
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class

    Public Class PageDesigner
        Inherits ParentControlDesigner

        Private _Page As Page
        Private _Pages As New Hashtable()
        Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
            MyBase.Initialize(component)

            If TypeOf Control Is Page Then
                _Page = CType(Control, Page)
            End If
        End Sub
        Public Overrides ReadOnly Property Verbs() As System.ComponentModel.Design.DesignerVerbCollection
            Get
                ' The list is rebuilt on every read. Each new verb is remembered in _Pages so that
                ' OnSelect can map the clicked verb back to its page.
                Dim verbCollection As New DesignerVerbCollection()

                For Each Page As Page In _Page.GroupBoxContainer.Controls
                    Dim v As New DesignerVerb("Select " & Page.Name, AddressOf OnSelect)
                    _Pages(v) = Page
                    verbCollection.Add(v)
                Next

                Return verbCollection
            End Get
        End Property
        Public Sub OnSelect(ByVal sender As Object, ByVal e As EventArgs)
            ' The sender is the DesignerVerb created in Verbs, and it serves as the key into
            ' _Pages.
            Dim t As Page = CType(_Pages(sender), Page)
            t.Activate()
        End Sub
    End Class
End Class
