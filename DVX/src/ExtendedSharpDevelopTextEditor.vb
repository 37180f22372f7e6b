' Replaces the editor's built-in handlers for Up, Down, Enter and Backspace with subclasses that
' work together with AviSynthEditor.Instance. While that instance's mFormCompletion is set, Up,
' Down and Enter go to its TextArea_KeyDown as synthetic key events instead of moving the caret or
' breaking the line. Otherwise the stock action runs. Backspace always deletes first and notifies
' the instance only when mFormCompletion is not set. All four actions read that shared instance,
' so it must exist before any of these keys is pressed.
Imports System.Windows.Forms
Public Class ExtendedSharpDevelopTextEditor
    Inherits ICSharpCode.TextEditor.TextEditorControl

    Public Sub New()
        MyBase.New()
        ' Assigning into editactions replaces the library's default action bound to each key.
        editactions(Keys.Up) = New ModifiedCaretUp
        editactions(Keys.Down) = New ModifiedCaretDown
        editactions(Keys.Enter) = New ModifiedReturn
        editactions(Keys.Back) = New BackspaceAction
    End Sub

    Public Overrides Sub OptionsChanged()
        MyBase.OptionsChanged()
    End Sub

    Public Class ModifiedCaretUp
        Inherits ICSharpCode.TextEditor.Actions.CaretUp

        Public Overrides Sub Execute(ByVal textArea As ICSharpCode.TextEditor.TextArea)
            If AviSynthEditor.Instance.mFormCompletion Is Nothing Then
                MyBase.Execute(textArea)
            Else
                ' The sender passed is Nothing, so only the KeyEventArgs tells the handler which
                ' key it is dealing with.
                AviSynthEditor.Instance.TextArea_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.Up))
            End If
        End Sub
    End Class
    Public Class ModifiedCaretDown
        Inherits ICSharpCode.TextEditor.Actions.CaretDown
        Public Overrides Sub Execute(ByVal textArea As ICSharpCode.TextEditor.TextArea)
            If AviSynthEditor.Instance.mFormCompletion Is Nothing Then
                MyBase.Execute(textArea)
            Else
                AviSynthEditor.Instance.TextArea_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.Down))
            End If
        End Sub
    End Class
    Public Class ModifiedReturn
        Inherits ICSharpCode.TextEditor.Actions.Return
        Public Overrides Sub Execute(ByVal textArea As ICSharpCode.TextEditor.TextArea)
            If AviSynthEditor.Instance.mFormCompletion Is Nothing Then
                MyBase.Execute(textArea)
            Else
                AviSynthEditor.Instance.TextArea_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
            End If
        End Sub
    End Class
    Public Class BackspaceAction
        Inherits ICSharpCode.TextEditor.Actions.Backspace
        Public Overrides Sub Execute(ByVal textArea As ICSharpCode.TextEditor.TextArea)
            ' The deletion runs before the notification, so TextArea_KeyPress sees the text with
            ' the character already removed. Invalidate then forces the text area to repaint.
            MyBase.Execute(textArea)
            If AviSynthEditor.Instance.mFormCompletion Is Nothing Then
                AviSynthEditor.Instance.TextArea_KeyPress(Nothing, New System.Windows.Forms.KeyPressEventArgs(Chr(Keys.Back)))
                AviSynthEditor.Instance.te.ActiveTextAreaControl.TextArea.Invalidate()
            End If
        End Sub
    End Class

End Class
