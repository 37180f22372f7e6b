' Lets the user edit a working copy of the configured codec, and stores that copy back in
' OOP.p.Codec when the page's OK event fires. The constructor clones the current codec and fills
' the codec list from the installed codecs. It then selects the entry with the same name while
' _Block is set, so the selection handler keeps that clone. After that, each codec the user picks
' swaps in a fresh clone of that list item and rebuilds the pass choices. The buttons set up and
' open the dialogs of whichever clone is current.
Option Strict On
Option Explicit On

<System.ComponentModel.ToolboxItem(False)> _
Public Class OptionsCodec : Inherits SettingsBase

    ''' <summary>
    ''' Set only while the constructor selects the saved codec, so cbCodecs_SelectedIndexChanged
    ''' keeps the existing clone instead of replacing it.
    ''' </summary>
    Private _Block As Boolean
    Private _Encoder As Encoder

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _Encoder = CType(VBLib.ObjectHelp.GetClone(OOP.p.Codec), Encoder)

        cbCodecs.Items.AddRange(OOP.g.InstalledCodecs.ToArray)

        ' Matches on Name rather than on the object, because _Encoder is a clone and not a list
        ' item; if no installed codec has that name, nothing is selected and the pass list stays
        ' empty.
        For i As Integer = 0 To cbCodecs.Items.Count - 1
            If CType(cbCodecs.Items(i), Encoder).Name = _Encoder.Name Then
                _Block = True
                cbCodecs.SelectedIndex = i
                _Block = False
            End If
        Next

    End Sub

    Private Sub tbCompTest_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCompTest.ValueChanged
        lCompTestValue.Text = tbCompTest.Value.ToString & " %"
    End Sub

    Private Sub bCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCommon.Click
        DVXEvents.OnCodecForm(_Encoder)
    End Sub

    Private Sub bFirstPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFirstPass.Click
        _Encoder.SetFirstPass()
        _Encoder.ShowDialogFirstPass(Handle)
    End Sub

    Private Sub bSecondPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSecondPass.Click
        _Encoder.SetSecondPass()
        _Encoder.ShowDialogSecondPass(Handle)
    End Sub

    Private Sub bCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCredits.Click
        _Encoder.SetCredits()
        _Encoder.ShowDialogCredits(Handle)
    End Sub

    Private Sub bCompTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCompTest.Click
        _Encoder.SetCompTest()
        _Encoder.ShowDialogCompTest(Handle)
    End Sub

    Private Sub bTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bTest.Click
        ' Checks only keys found in both static pass tables and shows one message for each value
        ' whose string forms differ; a conversion failure skips that key silently.
        For Each s As String In _Encoder.StaticFirstPass.Keys
            If _Encoder.StaticSecondPass.Contains(s) Then
                Try
                    If CStr(_Encoder.StaticFirstPass(s)) <> CStr(_Encoder.StaticSecondPass(s)) Then
                        MessageBox.Show("First: " & s & " = " & CStr(_Encoder.StaticFirstPass(s)) & vbCrLf & "Second: " & s & " = " & CStr(_Encoder.StaticSecondPass(s)))
                    End If
                Catch
                End Try
            End If
        Next
    End Sub

    Private Sub cbPasses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPasses.SelectedIndexChanged
        ' The first-pass button is enabled only when the chosen pass count is greater than 1.
        bFirstPass.Enabled = OOP.GetInt(cbPasses.Text, 1) > 1
        _Encoder.Passes = CType(cbPasses.SelectedItem, Integer)
    End Sub

    Private Sub cbCodecs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCodecs.SelectedIndexChanged

        If Not _Block Then
            ' A codec picked by the user replaces the clone with a clone of the installed-list item.
            _Encoder = CType(VBLib.ObjectHelp.GetClone(cbCodecs.SelectedItem), Encoder)
        End If

        cbPasses.Items.Clear()
        ' Rebuilds the pass choices from the current clone's SupportedPasses, since each codec may
        ' allow a different number.
        cbPasses.Items.AddRange(ObjectList.GetIntegerList(1, _Encoder.SupportedPasses, 1).ToArray)

        ' Shows the clone's own pass count again after the list is rebuilt.
        cbPasses.Text = _Encoder.Passes.ToString

    End Sub

    Private Sub Codec_OK() Handles Me.OK
        ' The edited clone replaces the shared codec setting here.
        OOP.p.Codec = _Encoder
    End Sub

End Class
