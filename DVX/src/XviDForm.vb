''' <summary>
''' Dialog that loads encoder settings from the encoder's first-pass static values into its
''' controls, filling in defaults where a value reads back blank. On OK it writes every value back
''' for all passes, stores the pass count and sets each pass's mode, then closes with an OK result.
''' </summary>
Public Class XviDForm
    Dim _Encoder As Encoder

    Sub New(ByVal c As Encoder)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ControlTranslationProvider1.Translate()

        _Encoder = c

        ' Index 0 is the localized "Disabled" entry, and the OK handler reads index 0 as turning
        ' B-frames off, so it must stay first.
        Me.cbBFrames.Items.AddRange(New String() {OOP.Res("Disabled"), "0", "1", "2", "3"})

        gbXviD.Visible = True
        cbQType.SelectedIndex = CInt(_Encoder.StaticFirstPass("quant_type"))
        cbVHQ.SelectedIndex = CInt(_Encoder.StaticFirstPass("vhq_mode"))
        cbChromaMotion.Checked = CInt(_Encoder.StaticFirstPass("chromame")) = 1

        cbIFrames.Text = CStr(_Encoder.StaticFirstPass("max_key_interval"))
        If cbIFrames.Text = "" Then cbIFrames.Text = "250"

        If CInt(_Encoder.StaticFirstPass("use_bvop")) = 1 Then
            cbBFrames.Text = CStr(_Encoder.StaticFirstPass("max_bframes"))
            If cbBFrames.Text = "" Then cbBFrames.Text = "1"
        Else
            ' When B-frames are off, OK writes use_bvop 0 and leaves max_bframes as it was.
            cbBFrames.SelectedIndex = 0
        End If

        cbXviDPasses.Text = _Encoder.Passes.ToString
        If cbXviDPasses.Text = "" Then cbXviDPasses.Text = "2"
    End Sub

    Private Sub bnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bnOK.Click
        _Encoder.SetStatic("quant_type", cbQType.SelectedIndex, Encoder.Pass.All)
        _Encoder.SetStatic("vhq_mode", cbVHQ.SelectedIndex, Encoder.Pass.All)
        _Encoder.SetStatic("chromame", OOP.Bool2Int(cbChromaMotion.Checked), Encoder.Pass.All)
        _Encoder.SetStatic("max_key_interval", CInt(cbIFrames.Text), Encoder.Pass.All)

        If cbBFrames.SelectedIndex = 0 Then
            _Encoder.SetStatic("use_bvop", 0, Encoder.Pass.All)
        Else
            _Encoder.SetStatic("use_bvop", 1, Encoder.Pass.All)
            _Encoder.SetStatic("max_bframes", CInt(cbBFrames.Text), Encoder.Pass.All)
        End If

        _Encoder.Passes = CInt(cbXviDPasses.Text)

        ' With "1", mode 0 goes only to the second pass; any other text gives the first pass mode
        ' 1 and the second mode 2.
        If cbXviDPasses.Text = "1" Then
            _Encoder.SetStatic("mode", 0, Encoder.Pass.Second)
        Else
            _Encoder.SetStatic("mode", 1, Encoder.Pass.First)
            _Encoder.SetStatic("mode", 2, Encoder.Pass.Second)
        End If

        ' Setting DialogResult closes a modal form and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
