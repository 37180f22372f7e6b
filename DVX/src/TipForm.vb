Public Class TipForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Sizes the whole form, border included, to the measured text plus 5 pixels.
    ''' </summary>
    Public Sub AdjustSize()
        Using g = lText.CreateGraphics
            Dim textSize = g.MeasureString(lText.Text, lText.Font)
            Width = textSize.Width + 5
            Height = textSize.Height + 5
        End Using
    End Sub
End Class
