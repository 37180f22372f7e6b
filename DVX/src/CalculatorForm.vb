''' <summary>
''' Window for editing an encode's crop margins, target frame size, bitrate, file size and target
''' length. Each edit is stored on p, and UpdateControls then redraws every derived readout. The
''' bitrate, size and length handlers also write the matching box, and g.IsActive is cleared while
''' they do so that the matching box's handler only stores its value instead of calculating back.
''' Crop edits raise CropChanged unless BlockCropChanged is set. PageUp and PageDown step values to
''' nearby multiples, and the form refuses to close.
''' </summary>
Public Class CalculatorForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()

        If Environment.OSVersion.Version.ToString.StartsWith("5.1") Then Height += 1

        ControlTranslationProvider1.Translate()
        MenuItemTranslationProvider1.Translate()
        ActiveControl = lPixel

        ' The arguments 500, 2000 and 100 give the preset values offered in the bitrate and size
        ' boxes' context menus.
        ContextMenuHelp.Create(tbBitrate, ObjectList.GetIntegerList(500, 2000, 100).ToArray)
        ContextMenuHelp.Create(tbSize, ObjectList.GetIntegerList(500, 2000, 100).ToArray)
    End Sub

    ''' <summary>
    ''' Set this while the crop boxes are filled in code, so listeners to CropChanged only hear
    ''' about edits made by the user.
    ''' </summary>
    Private _BlockCropChanged As Boolean
    Public Event CropChanged()
    Public Property BlockCropChanged() As Boolean
        Get
            Return _BlockCropChanged
        End Get
        Set(ByVal Value As Boolean)
            _BlockCropChanged = Value
        End Set
    End Property

    Private Sub tbLeft_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLeft.TextChanged
        ' UpdateControls writes the crop boxes back with the values just stored. Unchanged text
        ' raises no further TextChanged, so the handlers do not loop.
        p.CropLeft = GetInt(tbLeft.Text, 1)
        UpdateControls()
        If Not BlockCropChanged Then
            RaiseEvent CropChanged()
        End If
    End Sub

    Private Sub tbTop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTop.TextChanged
        p.CropTop = GetInt(tbTop.Text, 1)
        UpdateControls()
        If Not BlockCropChanged Then
            RaiseEvent CropChanged()
        End If
    End Sub

    Private Sub tbRight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRight.TextChanged
        p.CropRight = GetInt(tbRight.Text, 1)
        UpdateControls()
        If Not BlockCropChanged Then
            RaiseEvent CropChanged()
        End If
    End Sub

    Private Sub tbBottom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBottom.TextChanged
        p.CropBottom = GetInt(tbBottom.Text, 1)
        UpdateControls()
        If Not BlockCropChanged Then
            RaiseEvent CropChanged()
        End If
    End Sub

    Private Sub tbResize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbResize.Scroll
        ' The slider maps to widths that start at 432, one ResizeWidthMod per notch. For example,
        ' notch 10 with mod 16 gives 592. Setting the text runs tbTargetWidth_TextChanged, which
        ' updates p.Width before the next line reads it.
        tbTargetWidth.Text = (432 + tbResize.Value * p.ResizeWidthMod).ToString
        tbTargetHeight.Text = g.FixMod(CInt(p.Width / g.GetRatio), p.ResizeHeightMod).ToString
    End Sub

    Sub UpdateControls()
        ' Cropped size is the source size minus both margins. For example, 720 - 8 - 8 gives 704.
        ' A result of zero falls back to the target size.
        Dim cropWidth As Integer = p.SourceWidth - p.CropLeft - p.CropRight
        Dim cropHight As Integer = p.SourceHeight - p.CropTop - p.CropBottom
        Dim value As Integer
        Dim resizeValue As Integer
        Dim BPF As Double

        If cropWidth = 0 Then cropWidth = p.Width
        If cropHight = 0 Then cropHight = p.Height

        'Source
        lblSourceFrames.Text = p.SourceFrames.ToString
        lblSourceWidth.Text = p.SourceWidth.ToString
        lblSourceHeigth.Text = p.SourceHeight.ToString
        lblSourceFrames.Text = p.SourceFrames.ToString
        lSourceRate.Text = System.Math.Round(p.SourceRate, 2).ToString
        cb169.Checked = p.Source169
        tbResize.Height = 30
        ' With 432 as the slider origin, this maximum lets the slider reach a width of 720. For
        ' example, mod 16 gives 18 notches.
        tbResize.Maximum = CInt(288 / p.ResizeWidthMod)

        'Resize
        lARValue.Text = System.Math.Round(g.GetRatio, 3).ToString

        'Crop
        tbRight.Text = p.CropRight.ToString
        tbTop.Text = p.CropTop.ToString
        tbLeft.Text = p.CropLeft.ToString
        tbBottom.Text = p.CropBottom.ToString

        ' Labels and margin boxes are highlighted when the cropped dimension is not a multiple of
        ' the required crop mod.
        g.Highlight(cropWidth Mod p.CropWidthMod <> 0, g.Calculator.lCropWidth)
        g.Highlight(cropHight Mod p.CropHightMod <> 0, g.Calculator.lCropHeight)

        g.Highlight(cropWidth Mod p.CropWidthMod <> 0, g.Calculator.tbLeft)
        g.Highlight(cropWidth Mod p.CropWidthMod <> 0, g.Calculator.tbRight)

        g.Highlight(cropHight Mod p.CropHightMod <> 0, g.Calculator.tbTop)
        g.Highlight(cropHight Mod p.CropHightMod <> 0, g.Calculator.tbBottom)

        ' Every divisor that fits overwrites the label, so the label ends with the largest of
        ' these that divides the size. For example, 704 shows Mod 16 and 700 shows Mod 4.
        For Each mod1 As Integer In New Integer() {1, 2, 4, 8, 16}
            If cropWidth Mod mod1 = 0 Then g.Calculator.lCropWidth.Text = cropWidth.ToString + "  (Mod " + mod1.ToString + ")"
            If cropHight Mod mod1 = 0 Then g.Calculator.lCropHeight.Text = cropHight.ToString + "  (Mod " + mod1.ToString + ")"
        Next

        'Resize
        tbTargetWidth.Text = p.Width.ToString
        tbTargetHeight.Text = p.Height.ToString
        lPixelValue.Text = (p.Width * p.Height).ToString
        ' This reverses the slider mapping. For example, width 640 with mod 16 gives notch 13.
        ' Out-of-range results are clamped before assignment, because the trackbar rejects them.
        resizeValue = CInt((p.Width - 432) / p.ResizeWidthMod)
        If resizeValue < tbResize.Minimum Then resizeValue = 0
        If resizeValue > tbResize.Maximum Then resizeValue = tbResize.Maximum
        tbResize.Value = resizeValue

        ' Zoom is the target size as a percent of the cropped size. For example, 640 over 704
        ' shows 91. The label is highlighted only when both axes are enlarged.
        If cropWidth > 0 Then
            Dim zoomWidth As Integer = CInt(p.Width / cropWidth * 100)
            Dim zoomHeight As Integer = CInt(p.Height / cropHight * 100)
            g.Highlight(zoomWidth > 100 AndAlso zoomHeight > 100, lZoom)
            lZoom.Text = zoomWidth.ToString + "/" + zoomHeight.ToString
        End If

        lblFiles.Text = CInt(p.FilesKB / 1024).ToString + " " + Res("MB")
        lblOverhead.Text = CInt(Calc.GetOverheadKBytes / 1024).ToString + " " + Res("MB")

        lbTargetLength.Text = GetLength(p.TargetSeconds)
        tbBitrate.Text = p.Bitrate.ToString
        tbSize.Text = p.Size.ToString

        If p.Comresibility > 0 Then
            lblComp.Text = System.Math.Round(p.Comresibility, 2).ToString
        Else
            lblComp.Text = ""
        End If

        BPF = GetBPF()

        If Not BPF = 0 Then
            lblBPF.Text = System.Math.Round(BPF, 2).ToString
        Else
            lblBPF.Text = ""
        End If

        value = Calc.GetPercent()

        ' Values of 999 and above are shown without the percent sign.
        If value > 0 Then
            If value < 999 Then
                lblPercent.Text = value.ToString + " %"
            Else
                lblPercent.Text = value.ToString
            End If
        Else
            lblPercent.Text = ""
        End If

        lblOverhead.Text = CInt(Calc.GetOverheadKBytes / 1024).ToString + " " + Res("MB")
        lblAudio.Text = CInt(Calc.GetAudioBitrate).ToString
        ' Audio bitrates below 50 or above 1000 are highlighted.
        g.Highlight(Calc.GetAudioBitrate < 50 OrElse Calc.GetAudioBitrate > 1000, lblAudio)
        ' Shows the used aspect ratio with its deviation from g.GetRatio.
        lARUsedValue.Text = (p.Width / p.Height).ToString("f3") + " (" + _
            GetAspectRatioError().ToString("f1") + "%)"
    End Sub

    Function GetAspectRatioError() As Double
        ' Percent by which g.GetRatio differs from the output ratio. For example, 1.778 against
        ' 640/352 = 1.818 gives about -2.2.
        Return g.GetRatio / (p.Width / p.Height) * 100 - 100
    End Function

    Private Sub Calculator_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The close request is always cancelled, so the form instance stays alive.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Moves at least one step, so a value that is already a multiple still advances. For example,
    ''' 700 with step 50 gives 750, and 720 gives 750. The step must not be zero.
    ''' </summary>
    Private Function GetNextMod(ByVal val As Integer, ByVal step1 As Integer) As Integer
        Do
            val += 1
        Loop Until val Mod step1 = 0

        Return val
    End Function

    ''' <summary>
    ''' This is the downward counterpart: 700 with step 50 gives 650.
    ''' </summary>
    Private Function GetPreviousMod(ByVal val As Integer, ByVal step1 As Integer) As Integer
        Do
            val -= 1
        Loop Until val Mod step1 = 0

        Return val
    End Function

    Private Sub tbBitrate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbBitrate.KeyDown
        ' PageUp moves to the lower multiple of 50 and PageDown to the higher one.
        If e.KeyData = Keys.PageUp Then
            tbBitrate.Text = GetPreviousMod(GetInt(tbBitrate.Text, 1), 50).ToString
        ElseIf e.KeyData = Keys.PageDown Then
            tbBitrate.Text = GetNextMod(GetInt(tbBitrate.Text, 1), 50).ToString
        End If
    End Sub

    Private Sub tbSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbSize.KeyDown
        Dim step1 As Integer

        ' Longer targets step the size in coarser units. For example, 3000 seconds uses 20, so 700
        ' becomes 720 on PageDown.
        Select Case p.TargetSeconds
            Case Is > 4800
                step1 = 50
            Case Is > 2400
                step1 = 20
            Case Is > 1200
                step1 = 10
            Case Is > 600
                step1 = 5
            Case Else
                step1 = 1
        End Select

        If e.KeyData = Keys.PageUp Then
            tbSize.Text = GetPreviousMod(GetInt(tbSize.Text, 1), step1).ToString
        ElseIf e.KeyData = Keys.PageDown Then
            tbSize.Text = GetNextMod(GetInt(tbSize.Text, 1), step1).ToString
        End If
    End Sub

    Private Sub lbTargetLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTargetLength.TextChanged
        p.TargetSeconds = GetSec()
        ' Clearing g.IsActive makes the counterpart box's TextChanged store its value without
        ' calculating back. CalcBitrate decides whether bitrate or size is derived from the new
        ' length.
        If g.IsActive = True Then
            g.IsActive = False
            If p.CalcBitrate Then
                ' The box holds the video bitrate, which is the total bitrate minus the audio
                ' bitrate.
                tbBitrate.Text = CStr(Calc.GetBitrate - Calc.GetAudioBitrate)
            Else
                tbSize.Text = CInt((Calc.GetVideoKBytes + Calc.GetAudioKBytes + p.FilesKB + Calc.GetOverheadKBytes) / 1024).ToString
            End If
        End If
        Calc.SetAudioBitrateFromFile(p.Audio0)
        Calc.SetAudioBitrateFromFile(p.Audio1)
        g.Main.Recalc()
        g.IsActive = True
    End Sub

    Private Function GetSec() As Integer
        Dim ar() As String
        Dim length As String = lbTargetLength.Text

        ' "m:s" text becomes seconds. For example, "90:30" gives 5430. Non-numeric minutes count
        ' as 1 and non-numeric seconds as 0.
        If StringHelp.Contains(lbTargetLength.Text, ":") Then
            ar = Split(lbTargetLength.Text, ":")
            If Not StringHelp.IsNumeric(ar(0)) Then ar(0) = "1"
            If Not StringHelp.IsNumeric(ar(1)) Then ar(1) = "0"
            Return CInt(ar(0)) * 60 + CInt(ar(1))
        End If

        ' A plain number is read as minutes. Non-numeric input or "0" becomes one minute, which is
        ' 60 seconds.
        If Not StringHelp.IsNumeric(length) OrElse length = "0" Then
            length = "1"
        End If

        Return CInt(length) * 60
    End Function

    Sub tbSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSize.TextChanged
        p.Size = GetInt(tbSize.Text, 1)
        If g.IsActive = True Then
            g.IsActive = False
            ' Size drives bitrate here. Writing tbBitrate while g.IsActive is False makes its
            ' handler only store p.Bitrate.
            tbBitrate.Text = CInt(Calc.GetBitrate - Calc.GetAudioBitrate).ToString
            UpdateControls()
            g.Main.Assistant()
        End If
        g.IsActive = True
    End Sub

    Sub tbBitrate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBitrate.TextChanged
        p.Bitrate = GetInt(tbBitrate.Text, 1)
        If g.IsActive = True Then
            g.IsActive = False
            ' Size in MB is the sum of video, audio, extra files and overhead in KB, divided by
            ' 1024.
            tbSize.Text = CInt((Calc.GetVideoKBytes + Calc.GetAudioKBytes + p.FilesKB + Calc.GetOverheadKBytes) / 1024).ToString
            g.Calculator.UpdateControls()
            g.Main.Assistant()
        End If
        g.IsActive = True
    End Sub

    Private Sub mi650_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi650.Click
        ' Writing the size text first starts the recalculation before Split and CDSize change. The
        ' two-disc items below do the same with the doubled total.
        tbSize.Text = "650"
        p.Split = False
        p.CDSize = 650
    End Sub

    Private Sub mi700_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi700.Click
        tbSize.Text = "700"
        p.Split = False
        p.CDSize = 700
    End Sub

    Private Sub mi800_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi800.Click
        tbSize.Text = "800"
        p.Split = False
        p.CDSize = 800
    End Sub

    Private Sub mi2x650_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi2x650.Click
        tbSize.Text = "1300"
        p.Split = True
        p.CDSize = 650
    End Sub

    Private Sub mi2x700_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi2x700.Click
        tbSize.Text = "1400"
        p.Split = True
        p.CDSize = 700
    End Sub

    Private Sub mi2x800_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi2x800.Click
        tbSize.Text = "1600"
        p.Split = True
        p.CDSize = 800
    End Sub

    Private Sub miOptimal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi80.Click, mi70.Click, mi60.Click, mi50.Click
        p.Split = False
        ' The menu text without its percent sign, such as 70 from "70%", is passed to
        ' g.GetAutoSize.
        tbSize.Text = g.GetAutoSize(CInt(CType(sender, MenuItem).Text.Replace("%", ""))).ToString
    End Sub

    Private Sub bnSizeContext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSizeContext.Click
        ' The percent-based size options are only offered once a compressibility value exists.
        mi50.Enabled = (p.Comresibility > 0)
        mi60.Enabled = (p.Comresibility > 0)
        mi70.Enabled = (p.Comresibility > 0)
        mi80.Enabled = (p.Comresibility > 0)
        cmSize.Show(bSizeContext, New System.Drawing.Point(-30, 0))
    End Sub

    Sub tbTargetWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTargetWidth.TextChanged
        p.Width = GetInt(tbTargetWidth.Text, 1)
        g.Calculator.UpdateControls()
        g.Main.Assistant()
    End Sub

    Sub tbTargetHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTargetHeight.TextChanged
        p.Height = GetInt(tbTargetHeight.Text, 1)
        g.Calculator.UpdateControls()
        g.Main.Assistant()
    End Sub

    Private Sub cb169_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb169.CheckedChanged
        p.Source169 = cb169.Checked
        ' Writing the height text runs tbTargetHeight_TextChanged, which stores p.Height and
        ' refreshes the readouts.
        tbTargetHeight.Text = g.FixMod(CInt(p.Width / g.GetRatio), p.ResizeHeightMod).ToString
    End Sub

    Private Sub tbTargetWidth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbTargetWidth.KeyDown
        If e.KeyData = Keys.PageUp Then
            ' Adds one mod step and lets g.FixMod round it. For example, 640 with mod 16 gives
            ' 656.
            tbTargetWidth.Text = g.FixMod(p.Width + p.ResizeWidthMod, p.ResizeWidthMod).ToString
        ElseIf e.KeyData = Keys.PageDown Then
            tbTargetWidth.Text = g.FixMod(p.Width - p.ResizeWidthMod, p.ResizeWidthMod).ToString
        End If
    End Sub

    Private Sub tbTargetHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbTargetHeight.KeyDown
        If e.KeyData = Keys.PageUp Then
            ' Height steps the same way, using ResizeHeightMod.
            tbTargetHeight.Text = g.FixMod(p.Height + p.ResizeHeightMod, p.ResizeHeightMod).ToString
        ElseIf e.KeyData = Keys.PageDown Then
            tbTargetHeight.Text = g.FixMod(p.Height - p.ResizeHeightMod, p.ResizeHeightMod).ToString
        End If
    End Sub
End Class
