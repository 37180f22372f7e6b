Imports System.Threading
Imports VBLib.OOP

Public Class WaitForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _Panels = New Panel() {Me.Panel1, Me.Panel2, Me.Panel3, Me.Panel4, Me.Panel5, Me.Panel6}
    End Sub 'New

    Friend Shared _IsActiv As Boolean

    Private _Panels() As Panel
    Private _Index As Integer
    Private _Thread As Thread

    Private Sub WaitForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lDisplay.Text = Res("Please wait for pending tasks.")
        ' Resets the shared flag, so a False set before Load is lost.
        _IsActiv = True
        _Thread = New Thread(AddressOf LoopThread)
        _Thread.Start()
    End Sub

    '% Runs the thread which simulates the desh board of a plane
    Private Sub LoopThread()
        Try
Start:
            Thread.Sleep(300)
            ' The panels and the form are changed on the thread that made them.
            Invoke(New MethodInvoker(Sub()
                                         _Panels(_Index).BackColor = Color.Gray
                                         _Index += 1
                                         If _Index > _Panels.Length - 1 Then _Index = 0
                                         _Panels(_Index).BackColor = Color.LightGreen
                                     End Sub))
            ' Checked once per 300 ms step, so the form closes within one step of the flag being
            ' cleared.
            If _IsActiv Then GoTo Start
            Invoke(New MethodInvoker(AddressOf Close))
            ' A message box or dialog above it (e.g. the AviSynth error) disables it, and a disabled
            ' form ignores the close, so it is asked again until it has gone.
            If Visible Then GoTo Start
        Catch ex As System.Exception
        End Try
    End Sub

End Class
