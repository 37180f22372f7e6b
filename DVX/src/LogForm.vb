''' <summary>
''' Window of the encoding log (g.Encode), shown while MainForm.Encode runs on its worker thread.
''' While it is open, Log writes into tbLog; Log.Update passes calls from other threads to this
''' window's thread, so each line shows as it comes.
''' </summary>
Public Class LogForm
    Inherits Form

    Friend WithEvents tbLog As TextBox

    ''' <summary>
    ''' stayOnTop keeps the window above the other windows.
    ''' </summary>
    Public Sub New(ByVal stayOnTop As Boolean)
        MyBase.New()

        tbLog = New TextBox
        tbLog.Dock = DockStyle.Fill
        tbLog.Multiline = True
        tbLog.ReadOnly = True
        tbLog.WordWrap = False
        tbLog.ScrollBars = ScrollBars.Both
        tbLog.Font = New Font("Courier New", 8.25!)
        Controls.Add(tbLog)

        ClientSize = New Size(640, 420)
        StartPosition = FormStartPosition.CenterScreen
        Text = Res("Log")
        TopMost = stayOnTop

        g.Encode = Me
        Log.mTextBox = tbLog
    End Sub

    Private Sub LogForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The log text itself is kept for Log.Save.
        If Log.mTextBox Is tbLog Then Log.mTextBox = Nothing
        If g.Encode Is Me Then g.Encode = Nothing
    End Sub
End Class
