''' <summary>
''' Edits one AviSynth menu item in place: the constructor copies its name and value into the text
''' boxes, OK writes them back and has the main form refresh its menu text and radios, and the macro
''' button opens a MacrosForm on the value box.
''' </summary>
Public Class AviSynthMenuEditor
    Inherits System.Windows.Forms.Form

    Private _Item As AviSynthMenu.Category.Item

    Public Sub New(ByVal item As AviSynthMenu.Category.Item)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.ControlTranslationProvider1.Translate()
        Me._Item = item
        Me.tbName.Text = _Item.Name
        Me.tbValue.Text = _Item.Value
    End Sub

    Private macros As MacrosForm
    Private Sub bOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bOK.Click
        With _Item
            .Name = Me.tbName.Text
            .Value = StringHelp.FixBreak(Me.tbValue.Text)
        End With
        OOP.g.Main.SetAviSynthMenuText()
        OOP.g.Main.SetAVSRadios()
        Close()
    End Sub


    Private Sub bMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMacro.Click
        ' Show throws while macros is still Nothing, or after that form was closed and disposed,
        ' so the catch builds and shows a new one.
        Try
            Me.macros.Show()
        Catch
            Me.macros = New MacrosForm(Me.tbValue)
            AddOwnedForm(macros)
            Me.macros.Left = 600
            Me.macros.Top = Me.Top
            Me.macros.Show()
        End Try
    End Sub
End Class
