Public Class InfoForm

    ''' <summary>
    ''' Captions are registered in InitializeComponent, so Translate must follow it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.ControlTranslationProvider.Translate()
    End Sub

End Class
