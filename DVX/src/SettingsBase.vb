''' <summary>
''' Base user control for options pages that loads its controls from a settings object and writes
''' them back when the owning options form confirms. Set the two providers before calling Init. Init
''' stores the form, translates the captions, fills the controls from the binding object and
''' subscribes to the form's OK event. When the form raises OK, Form_OK copies the control values
''' back into the object first and only then raises this control's own OK, so subscribers already
''' see the updated object. Either provider may be Nothing, and its step is then skipped.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class SettingsBase
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub OKEventHandler()
    Public Event OK As OKEventHandler

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    Public Form As OptionsBaseForm
    Public Sub Init(ByVal optionsForm As OptionsBaseForm, ByVal bindingObject As Object)
        'call this function to bind the controls with the object "bindingObject"

        Me.Form = optionsForm

        If ControlTranslationProvider IsNot Nothing Then
            ControlTranslationProvider.Translate()
        End If

        If ControlFieldBindingProvider IsNot Nothing Then
            ControlFieldBindingProvider.BindingObject = bindingObject
            ControlFieldBindingProvider.SetControls()
        End If

        ' This subscription is the only path by which control edits reach the binding object.
        AddHandler optionsForm.OK, AddressOf Form_OK

    End Sub
    Private Sub Form_OK()
        If ControlFieldBindingProvider IsNot Nothing Then
            ControlFieldBindingProvider.SetObject()
        End If

        'call possible OK-Event()
        RaiseEvent OK()
    End Sub


    Private _ControlTranslationProvider As ControlTranslationProvider
    Public Property ControlTranslationProvider() As ControlTranslationProvider
        Get
            Return _ControlTranslationProvider
        End Get
        Set(ByVal value As ControlTranslationProvider)
            _ControlTranslationProvider = value
        End Set
    End Property

    Private _ControlFieldBindingProvider As ControlFieldBindingProvider
    Public Property ControlFieldBindingProvider() As ControlFieldBindingProvider
        Get
            Return _ControlFieldBindingProvider
        End Get
        Set(ByVal value As ControlFieldBindingProvider)
            _ControlFieldBindingProvider = value
        End Set
    End Property

    ''' <summary>
    ''' Splits this control's width into two equal columns with gaps, e.g. Width 400 gives c1.Width
    ''' = (400 - 24) \ 2 = 188, c2.Width = 188 and c2.Left = 204.
    ''' </summary>
    Protected Sub ChangeLayout(ByVal c1 As Control, ByVal c2 As Control)
        c1.Width = (Me.Width - 24) \ 2
        c2.Width = c1.Width
        c2.Left = c1.Width + 16
    End Sub

End Class
