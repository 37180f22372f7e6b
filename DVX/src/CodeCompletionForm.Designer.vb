Partial Class CodeCompletionForm
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form-Designer generierter Code "

    'Das Formular überschreibt den Löschvorgang der Basisklasse um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lb = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lb
        '
        Me.lb.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb.Location = New System.Drawing.Point(0, 0)
        Me.lb.Name = "lb"
        Me.lb.Size = New System.Drawing.Size(178, 169)
        Me.lb.Sorted = True
        Me.lb.TabIndex = 0
        '
        'CodeCompletionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(178, 170)
        Me.ControlBox = False
        Me.Controls.Add(Me.lb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CodeCompletionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lb As System.Windows.Forms.ListBox

#End Region

End Class
