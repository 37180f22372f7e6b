''' <summary>
''' The crop dialog: a frame of the source script with the crop drawn over it and the four crop
''' values. The values go through the calculator's crop boxes, which set p.Crop*, and the
''' calculator's CropChanged brings edits made there back here. The scripts take the values from
''' the %left%, %top%, %right% and %bottom% macros when they are next written.
''' </summary>
Public Class CropForm
    Inherits System.Windows.Forms.Form

    Private mMovie As New AVIFile
    Private mScale As Double
    Private mBlock As Boolean
    Private pPicture As New Panel
    Private WithEvents tbPosition As New TrackBar
    Private nudLeft, nudTop, nudRight, nudBottom As NumericUpDown
    Private lSize As New Label
    Private WithEvents bOK As New Button

    Sub New()
        Text = Res("Crop")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen

        ' The source script holds only the source region, so its frames are the uncropped source.
        g.WriteAVSScripts(False, "")
        mMovie.Open(Filepath.GetDirAndName(p.Source) & "_Source.avs", pPicture)
        mScale = Math.Min(1, 720 / mMovie.Size.Width)
        pPicture.SetBounds(8, 8, CInt(mMovie.Size.Width * mScale), CInt(mMovie.Size.Height * mScale))
        ' Added after Open, so the crop is drawn over the frame AVIFile paints.
        AddHandler pPicture.Paint, AddressOf PaintCrop

        tbPosition.SetBounds(8, pPicture.Bottom + 4, pPicture.Width, 45)
        tbPosition.Maximum = Math.Max(0, mMovie.FrameCount - 1)
        tbPosition.TickStyle = TickStyle.None
        Dim top As Integer = tbPosition.Bottom + 4
        nudLeft = AddValue("Left", 0, top, p.SourceWidth)
        nudTop = AddValue("Top", 1, top, p.SourceHeight)
        nudRight = AddValue("Right", 2, top, p.SourceWidth)
        nudBottom = AddValue("Bottom", 3, top, p.SourceHeight)
        lSize.SetBounds(8, top + 32, 300, 20)
        bOK.Text = Res("OK")
        bOK.SetBounds(Math.Max(pPicture.Right, 456) - 80, top + 30, 80, 24)
        Controls.AddRange(New Control() {pPicture, tbPosition, lSize, bOK})
        AcceptButton = bOK
        ClientSize = New Size(Math.Max(pPicture.Right, 456) + 8, bOK.Bottom + 8)

        AddHandler g.Calculator.CropChanged, AddressOf CalculatorCropChanged
        CalculatorCropChanged()
        tbPosition.Value = tbPosition.Maximum \ 2
        mMovie.Position = tbPosition.Value
    End Sub

    Private Function AddValue(ByVal name As String, ByVal index As Integer, ByVal top As Integer, ByVal max As Integer) As NumericUpDown
        Dim l As New Label
        l.Text = Res(name) & ":"
        l.SetBounds(8 + index * 112, top + 3, 50, 20)
        Dim nud As New CropValue
        ' The arrows step by 2, so the even values auto crop gives (g.FixMod) stay even; a typed
        ' value is taken as it is.
        nud.Increment = 2
        nud.Maximum = max
        nud.SetBounds(l.Right, top, 52, 20)
        AddHandler nud.ValueChanged, AddressOf ValueChanged
        Controls.Add(l)
        Controls.Add(nud)
        Return nud
    End Function

    ''' <summary>
    ''' The calculator's crop boxes set p.Crop* and update the calculator; BlockCropChanged keeps
    ''' them from raising CropChanged back to this dialog.
    ''' </summary>
    Private Sub ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mBlock Then Exit Sub
        g.Calculator.BlockCropChanged = True
        g.Calculator.tbLeft.Text = CInt(nudLeft.Value).ToString
        g.Calculator.tbTop.Text = CInt(nudTop.Value).ToString
        g.Calculator.tbRight.Text = CInt(nudRight.Value).ToString
        g.Calculator.tbBottom.Text = CInt(nudBottom.Value).ToString
        g.Calculator.BlockCropChanged = False
        ShowCrop()
    End Sub

    Private Sub CalculatorCropChanged()
        mBlock = True
        nudLeft.Value = Math.Min(p.CropLeft, nudLeft.Maximum)
        nudTop.Value = Math.Min(p.CropTop, nudTop.Maximum)
        nudRight.Value = Math.Min(p.CropRight, nudRight.Maximum)
        nudBottom.Value = Math.Min(p.CropBottom, nudBottom.Maximum)
        mBlock = False
        ShowCrop()
    End Sub

    ''' <summary>
    ''' The cropped size, highlighted when it breaks the project's crop mods.
    ''' </summary>
    Private Sub ShowCrop()
        Dim width As Integer = p.SourceWidth - p.CropLeft - p.CropRight
        Dim height As Integer = p.SourceHeight - p.CropTop - p.CropBottom
        lSize.Text = width & " x " & height & "  (Mod " & p.CropWidthMod & "/" & p.CropHightMod & ")"
        g.Highlight(width Mod p.CropWidthMod <> 0 OrElse height Mod p.CropHightMod <> 0, lSize)
        pPicture.Invalidate()
    End Sub

    Private Sub PaintCrop(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim r As New Rectangle(CInt(p.CropLeft * mScale), CInt(p.CropTop * mScale), _
            CInt((p.SourceWidth - p.CropLeft - p.CropRight) * mScale) - 1, CInt((p.SourceHeight - p.CropTop - p.CropBottom) * mScale) - 1)
        Dim outside As New Region(pPicture.ClientRectangle)
        outside.Exclude(r)
        Using b As New SolidBrush(Color.FromArgb(128, Color.Black))
            e.Graphics.FillRegion(b, outside)
        End Using
        e.Graphics.DrawRectangle(Pens.Red, r)
    End Sub

    Private Sub tbPosition_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbPosition.Scroll
        mMovie.Position = tbPosition.Value
    End Sub

    Private Sub bOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bOK.Click
        Close()
    End Sub

    ''' <summary>
    ''' A crop value box that takes a typed value when it is validated (the focus leaves it, or OK),
    ''' as on Windows; Mono's NumericUpDown takes it only on Enter.
    ''' </summary>
    Private Class CropValue
        Inherits NumericUpDown

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            ValidateEditText()
            MyBase.OnValidating(e)
        End Sub
    End Class

    Private Sub CropForm_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        RemoveHandler g.Calculator.CropChanged, AddressOf CalculatorCropChanged
        mMovie.Close()
    End Sub
End Class
