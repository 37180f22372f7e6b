Imports System.Windows.Forms

Public Class CodeCompletionForm
    Private TheFilterInfo As TipForm
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

    Private Sub fmCompletion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tip form is owned by this form, so it stays in front of it.
        TheFilterInfo = New TipForm
        TheFilterInfo.Owner = Me
        lb.Items.AddRange(OOP.g.Filters.ToArray())
    End Sub

    ''' <summary>
    ''' The tip goes with the list (Mono leaves owned forms open when their owner closes).
    ''' </summary>
    Private Sub CodeCompletionForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        TheFilterInfo.Close()
    End Sub

    Private _input As String
    Public Property Input() As String
        Get
            Return _input
        End Get
        Set(ByVal Value As String)
            _input = Value
        End Set
    End Property

    Public Sub SelectItem()
        ' FindString gives the first item starting with Input. With no match it gives -1, which
        ' clears the selection.
        lb.SelectedIndex = lb.FindString(Input)
    End Sub

    Private Sub lb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.Click
        ' Focus goes back to the editor text so typing can continue after a click; the editor's
        ' window is activated first, as the click activated the list's.
        If AviSynthEditor.Instance Is Nothing Then Exit Sub
        AviSynthEditor.Instance.Activate()
        AviSynthEditor.Instance.te.Focus()
    End Sub

    Private Sub lb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.SelectedIndexChanged
        If AviSynthEditor.Instance Is Nothing Then Exit Sub

        Try
            Dim Filter As AviSynth.Filter = lb.SelectedItem
            If Filter Is Nothing Then TheFilterInfo.Hide() : Exit Sub
            TheFilterInfo.Left = Me.Left + Me.Width
            ' This aligns the tip with the selected row. For example, index 12, TopIndex 8 and
            ' ItemHeight 13 put it 52 pixels below the form top.
            Dim Top As Integer = Me.Top + (lb.SelectedIndex - lb.TopIndex) * lb.ItemHeight
            ' A negative offset (row scrolled above view) is clamped to the form
            ' top.
            If Top < Me.Top Then Top = Me.Top
            TheFilterInfo.Top = Top
            TheFilterInfo.lText.Text = Filter.Plugin.Name & "::" & Filter.Name & vbNewLine & vbNewLine _
                & AviSynthEditor.Instance.GetParameterText(Filter)
            TheFilterInfo.AdjustSize()
            TheFilterInfo.Show()
        Catch ex As Exception
        End Try
    End Sub
End Class
