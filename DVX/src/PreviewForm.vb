' Opens an AviSynth script in an AVIFile player drawn on pVideo, steps through its frames, and
' edits a list of VirtualDub cut ranges kept as script text. Buttons, mouse wheel, track bar, keys
' and context menu items all lead into the position and range methods, most of which end in
' AfterAction, which clears focus, stores the position and redraws the track. Clicks on the track
' raise a shared event, so every open preview window jumps to the same frame. A shared list holds
' each window's menu item table, so a key press is matched against the items of all open windows.
' RefreshScript sets the movie size that Normal and Full lay the window out from.
Option Strict On
Option Explicit On

Imports VBLib
Imports VBLib.MenuSpace
Imports VBLib.GridSpace

Partial Public Class PreviewForm

    ''' <summary>
    ''' Player for the script; its Position is the current frame that every navigation method reads
    ''' and changes.
    ''' </summary>
    Public mMovie As New AVIFile
    Private mPath As String
    Private mInfo As Boolean
    Private mError As String = ""
    ''' <summary>
    ''' Start frame of a pending cut, or -1 when none is set; SetRangeStart sets it and a completed
    ''' SetRangeEnd resets it.
    ''' </summary>
    Public mRangeStart As Integer = -1
    ''' <summary>
    ''' Scale of the client area in Normal; Zoom adds to it, so 1 + 0.5 turns a 640x480 movie into a
    ''' 960x720 client area.
    ''' </summary>
    Private mSizeFactor As Double = 1

    ''' <summary>
    ''' Each window subscribes in its constructor and unsubscribes on close, so raising it from one
    ''' window moves all open ones.
    ''' </summary>
    Public Shared Event SharedSetPos As SharedSetPosEventHandler
    ''' <summary>
    ''' One menu item table per open window, added in BuildMenu and removed on close or menu
    ''' rebuild.
    ''' </summary>
    Private Shared GenericMenuItemsList As New ArrayList
    ''' <summary>
    ''' This window's own table, kept so exactly this entry can be removed from the shared list.
    ''' </summary>
    Private GenericMenuItems As Hashtable

    Public Delegate Sub SharedSetPosEventHandler(ByVal position As Integer)

    ''' <summary>
    ''' Translation and the menu come first; the script is then opened, the stored window state
    ''' applied and the buttons shown or hidden.
    ''' </summary>
    Sub New(ByVal path As String)
        MyBase.New()
        InitializeComponent()
        ' Normal sizes the window to the movie; scaling it to another system font (Mono) would
        ' stretch the picture.
        AutoScale = False

        ' The buttons' pictures are not in the resources here, so they show signs as text.
        If il2212.Images.Count = 0 Then
            ' Paired by index with the signs below, so both arrays must keep the same length and
            ' order.
            Dim buttons As Button() = {bBackward100, bBackward10, bBackward1, bRangeStart, bRangeEnd, bForward1, bForward10, bForward100, bRangeDelete, bExtras}
            Dim signs As String() = {"<<<", "<<", "<", "[", "]", ">", ">>", ">>>", "X", "..."}
            For i As Integer = 0 To buttons.Length - 1
                buttons(i).ImageList = Nothing
                buttons(i).Text = signs(i)
                buttons(i).Font = New Font(Font.FontFamily, 7)
            Next
        End If

        ControlTranslationProvider.Translate()
        MenuItemTranslationProvider.Translate()
        BuildMenu()

        mPath = path
        ' Must be undone in the Closed handler, or the shared event keeps calling this window
        ' after it is closed.
        AddHandler SharedSetPos, AddressOf HandleSetPos
        ' With start True the stored position is not overwritten, so the frame last shown in an
        ' earlier preview is restored.
        RefreshScript(True)

        ' SwitchWindowState only toggles between Normal and Full, so any stored state other than
        ' the current one leads to one toggle.
        If WindowState <> OOP.s.PreviewWindowState Then
            SwitchWindowState()
        End If

        ShowButtons(Not OOP.s.HidePreviewButtons)
        ' A window under 200 pixels tall hides the buttons and the track regardless of the
        ' setting.
        If Height < 200 Then
            ShowButtons(False)
            pTrack.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the context menu from the settings.
    ''' </summary>
    Private Sub BuildMenu()
        ' The menu is built from a clone of the stored menu rather than the stored object itself.
        GenericMenuItems = GenericMenuItem.BuildMenu(cmMain, CType(ObjectHelp.GetClone(OOP.s.ContextMenuPreview), GenericMenuItem), Me)
        ' Keys are dispatched by Preview_KeyDown across all open windows instead of by each item's
        ' own form handler.
        For Each item As GenericMenuItem In GenericMenuItems.Values
            RemoveHandler Me.KeyDown, AddressOf item.HandlesFormKeyDown
        Next
        GenericMenuItemsList.Add(GenericMenuItems)
    End Sub

    Private Sub pVideo_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pVideo.Paint
        ' A failed open leaves a message in mError, drawn in white over the picture area.
        If mError <> "" Then e.Graphics.DrawString(mError, Font, Brushes.White, pVideo.ClientRectangle)
    End Sub

    ''' <summary>
    ''' Saves the position unless start is True, writes the scripts, adjusts the text, opens it,
    ''' lays the window out again and restores the position.
    ''' </summary>
    Sub RefreshScript(Optional ByVal start As Boolean = False)
        If Not start Then
            OOP.g.PreviewLastPosition = mMovie.Position
        End If

        OOP.g.WriteAVSScripts(False, "")

        Dim pure As String
        Dim script As String = StringHelp.FromFile(mPath)
        pure = script

        If mInfo Then
            ' On its own line: the script's last line need not end with a line break.
            script = script & vbCrLf & OOP.p.AviSynthInfo & vbCrLf
        End If

        ' Every "Trim(" becomes "#Trim(", turning those calls into AviSynth comments while a
        ' credits start is set, e.g. "Trim(0,100)" becomes "#Trim(0,100)".
        If OOP.p.CreditsStart > 0 Then
            script = script.Replace("Trim(", "#Trim(")
        End If

        ' A Return at the start of a line would end the script before the appended info line;
        ' dropping the keyword keeps the expression and lets the appended lines run. Only these
        ' two spellings, and only after a line break, are matched.
        script = script.Replace(vbCrLf & "Return ", vbCrLf)
        script = script.Replace(vbCrLf & "return ", vbCrLf)

        ' The temp copy "<dir><name>_Temp.avs" is written only when the text was changed. An
        ' unchanged script is opened from its own path.
        ' AviSynth shows a script's error as the clip's picture; here the open fails instead, so
        ' the message is drawn in its place (pVideo_Paint).
        mError = ""
        Try
            If pure <> script Then
                StringHelp.ToFile(Filepath.GetDirAndName(mPath) & "_Temp.avs", script)
                mMovie.Open(Filepath.GetDirAndName(mPath) & "_Temp.avs", pVideo)
            Else
                mMovie.Open(mPath, pVideo)
            End If
        Catch ex As Exception
            mError = ex.Message
            ' A fallback size keeps Normal and Full working, since Full divides by the height.
            If mMovie.Size.IsEmpty Then mMovie.Size = New Size(640, 480)
            pVideo.Invalidate()
        End Try

        ' The layout is redone because the newly opened movie may have a different size.
        If WindowState = FormWindowState.Normal Then
            Normal()
        Else
            Full()
        End If

        ' Uses the position saved at the top, or the earlier one when start was True.
        mMovie.Position = OOP.g.PreviewLastPosition
        AfterAction()
    End Sub

    ''' <summary>
    ''' Borderless and maximized, with the picture fitted to the primary screen and centred along
    ''' the other axis.
    ''' </summary>
    Private Sub Full()
        pTrack.Visible = False
        Me.FormBorderStyle = FormBorderStyle.None
        Me.WindowState = FormWindowState.Maximized

        Dim picturefactor As Double = mMovie.Size.Width / mMovie.Size.Height
        Dim screenheight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim screenwidth As Integer = Screen.PrimaryScreen.Bounds.Width

        pVideo.Dock = DockStyle.None

        ' Example: 720x400 gives 1.8, so on 1920x1080 the height is 1067 and the top is CInt(6.5),
        ' which rounds to even, giving 6. A 720x576 picture gives 1.25 and takes the else branch:
        ' width 1350, left 285.
        If picturefactor > 1.333 Then
            Dim tempheight As Integer = CInt(screenwidth / picturefactor)

            pVideo.Left = 0
            pVideo.Top = CInt((screenheight - tempheight) / 2)
            pVideo.Width = screenwidth
            pVideo.Height = tempheight
        Else
            Dim tempwidth As Integer = CInt(screenheight * picturefactor)

            pVideo.Left = CInt((screenwidth - tempwidth) / 2)
            pVideo.Top = 0
            pVideo.Width = tempwidth
            pVideo.Height = screenheight
        End If

        pTrack.Visible = True
    End Sub

    ''' <summary>
    ''' Client size follows the movie size times mSizeFactor, so changing either needs a new call
    ''' here.
    ''' </summary>
    Private Sub Normal()
        WindowState = FormWindowState.Normal
        FormBorderStyle = FormBorderStyle.FixedSingle
        pVideo.Dock = DockStyle.Fill
        ClientSize = New Size(CInt(mMovie.Size.Width * mSizeFactor), CInt(mMovie.Size.Height * mSizeFactor))
    End Sub

    <Name("Switch the window state")> _
    Sub SwitchWindowState()
        If WindowState = FormWindowState.Normal Then
            Full()
        Else
            Normal()
        End If
        AfterAction()
    End Sub


    ''' <summary>
    ''' Matches are collected first and processed afterwards, because processing an item such as the
    ''' menu editor changes GenericMenuItemsList, and changing an ArrayList while it is enumerated
    ''' throws.
    ''' </summary>
    Sub Preview_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim items As New ArrayList
        For Each menu As Hashtable In GenericMenuItemsList
            For Each item As GenericMenuItem In menu.Values
                If e.KeyData = item.KeyData Then items.Add(item)
            Next
        Next
        For Each item As GenericMenuItem In items
            item.Process()
        Next
    End Sub

    Sub ShowButtons(ByVal vis As Boolean)
        bForward1.Visible = vis
        bBackward1.Visible = vis
        bRangeStart.Visible = vis
        bRangeEnd.Visible = vis
        bRangeDelete.Visible = vis
        bForward10.Visible = vis
        bBackward10.Visible = vis
        bForward100.Visible = vis
        bBackward100.Visible = vis
        bExtras.Visible = vis
    End Sub

    ''' <summary>
    ''' Reads chapter lines at fixed offsets as hh:mm:ss.mmm: "CHAPTER01=00:01:30.500" gives 0 h, 1
    ''' min, 30 s and 500 ms; at a rate of 25 that is 1500 + 750 + CInt(12.5) = 12, giving frame
    ''' 2262.
    ''' </summary>
    <Name("Step Chapters")> _
    Sub StepChapters(<Name("Direction")> ByVal direction As ChapterStepDirection)
        Dim chapters As String() = StringHelp.SplitLines(OOP.p.Chapters)
        Dim newPositions As New ArrayList
        Dim newPosition As Integer
        Dim chapterFrame As Integer
        Dim hour, min, sec, ms As Integer

        For Each i As String In chapters
            If StringHelp.Contains(i, "CHAPTER") AndAlso Not StringHelp.Contains(i, "NAME") Then
                hour = CType(i.Substring(10, 2), Integer)
                min = CType(i.Substring(13, 2), Integer)
                sec = CType(i.Substring(16, 2), Integer)
                ms = CType(i.Substring(19, 3), Integer)

                newPosition = CInt(hour * 60 * 60 * Target.GetRate)
                newPosition += CInt(min * 60 * Target.GetRate)
                newPosition += CInt(sec * Target.GetRate)
                newPosition += CInt(ms / 1000 * Target.GetRate)

                newPositions.Add(newPosition)
            End If
        Next

        ' Forward takes the first chapter in list order after the current frame; backward takes
        ' the last one in list order before it. With no such chapter the position stays.
        If direction = ChapterStepDirection.Forward Then
            For i As Integer = 0 To newPositions.Count - 1
                chapterFrame = CType(newPositions(i), Integer)

                If chapterFrame > mMovie.Position Then
                    mMovie.Position = chapterFrame
                    Exit For
                End If
            Next
        Else
            For i As Integer = newPositions.Count - 1 To 0 Step -1
                chapterFrame = CType(newPositions(i), Integer)

                If chapterFrame < mMovie.Position Then
                    mMovie.Position = chapterFrame
                    Exit For
                End If
            Next
        End If

        AfterAction()
    End Sub

    Sub RemoveForm(ByVal f As Form)
        RemoveOwnedForm(f)
    End Sub

    Private Sub bnForward1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bForward1.Click
        SetRelativePos(1)
    End Sub

    Private Sub bnBack1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBackward1.Click
        SetRelativePos(-1)
    End Sub

    Private Sub bnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRangeStart.Click
        SetRangeStart()
    End Sub

    Private Sub bnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRangeEnd.Click
        SetRangeEnd()
    End Sub

    Private Sub bBack10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBackward10.Click
        SetRelativePos(-10)
    End Sub

    Private Sub bForward10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bForward10.Click
        SetRelativePos(10)
    End Sub

    Private Sub bnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRangeDelete.Click
        DeleteRange()
    End Sub

    Private Sub bBack100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBackward100.Click
        SetRelativePos(-100)
    End Sub

    Private Sub bForward100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bForward100.Click
        SetRelativePos(100)
    End Sub

    ''' <summary>
    ''' Modifiers must match exactly: Alt steps 1000, Shift 100 and Control 10 frames, while no
    ''' modifier or any combination steps 1. A delta of zero counts as backward. Only the track is
    ''' redrawn, so the stored position is not updated here.
    ''' </summary>
    Private Sub Wheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.Delta > 0 Then
            If Control.ModifierKeys = Keys.Alt Then
                mMovie.Position += 1000
            ElseIf Control.ModifierKeys = Keys.Shift Then
                mMovie.Position += 100
            ElseIf Control.ModifierKeys = Keys.Control Then
                mMovie.Position += 10
            Else
                mMovie.Position += 1
            End If
        Else
            If Control.ModifierKeys = Keys.Alt Then
                mMovie.Position -= 1000
            ElseIf Control.ModifierKeys = Keys.Shift Then
                mMovie.Position -= 100
            ElseIf Control.ModifierKeys = Keys.Control Then
                mMovie.Position -= 10
            Else
                mMovie.Position -= 1
            End If
        End If

        DrawTrack()
    End Sub

    ''' <summary>
    ''' Draws directly with CreateGraphics in layers: white bar, orange cut ranges, blue 4-pixel
    ''' current marker, red pending range, green credits marker and a black border. The pen width of
    ''' Height - 2 makes each line fill the bar's height.
    ''' </summary>
    Sub DrawTrack()
        With pTrack
            Try
                Dim penWidth As Integer = .Height - 2
                Dim heightHalf As Integer = CInt(.Height / 2)
                Using g As Graphics = .CreateGraphics, pen As New Pen(Color.White, penWidth)

                    g.DrawLine(pen, 1, heightHalf, .Width - 1, heightHalf)

                    pen.Color = Color.Orange
                    For Each range As VDScript.Range In VDScript.GetRanges(OOP.p.VirtualDubModScript)
                        g.DrawLine(pen, GetDrawPos(range.StartPosition), heightHalf, GetDrawPos(range.EndPosition), heightHalf)
                    Next

                    pen.Color = Color.Blue
                    g.DrawLine(pen, GetDrawPos(mMovie.Position) - 2, heightHalf, GetDrawPos(mMovie.Position) + 2, heightHalf)

                    ' The pending range is red from its start up to the current frame, and only
                    ' while the start lies at or before the current frame.
                    If mRangeStart > -1 AndAlso mRangeStart <= mMovie.Position Then
                        pen.Color = Color.Red
                        g.DrawLine(pen, GetDrawPos(mRangeStart) - 2, heightHalf, GetDrawPos(mMovie.Position) + 2, heightHalf)
                    End If

                    If OOP.p.CreditsStart > 0 Then
                        pen.Color = Color.Green
                        g.DrawLine(pen, GetDrawPos(OOP.p.CreditsStart) - 2, heightHalf, GetDrawPos(OOP.p.CreditsStart) + 2, heightHalf)
                    End If

                    pen.Color = Color.Black
                    pen.Width = 1
                    g.DrawRectangle(pen, 0, 0, .Width - 1, .Height - 1)
                End Using
            Catch
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Maps a frame to an x coordinate: width 400 and 10000 frames put frame 2500 at 400 / 10000 *
    ''' 2500 = 100.
    ''' </summary>
    Private Function GetDrawPos(ByVal frame As Integer) As Integer
        Return CInt(pTrack.Width / Target.GetFrames * frame)
    End Function


    Private Sub pTrack_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pTrack.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then SetPosition()
    End Sub

    ''' <summary>
    ''' Inverse of GetDrawPos: x 100 on a 400-wide track with 10000 frames gives frame 2500, sent to
    ''' every open window through the shared event.
    ''' </summary>
    Private Sub SetPosition()
        RaiseSetPos(CInt(Target.GetFrames / pTrack.Width * pTrack.PointToClient(MousePosition).X))
    End Sub

    Private Sub pTrack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pTrack.MouseDown
        SetPosition()
    End Sub

    Sub RaiseSetPos(ByVal pos As Integer)
        RaiseEvent SharedSetPos(pos)
    End Sub

    ''' <summary>
    ''' Also stores the position, since this path does not go through AfterAction.
    ''' </summary>
    Private Sub HandleSetPos(ByVal pos As Integer)
        mMovie.Position = pos
        OOP.g.PreviewLastPosition = mMovie.Position
        DrawTrack()
    End Sub

    Private Sub pTrack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pTrack.Paint
        DrawTrack()
    End Sub

    Private Sub bExtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExtras.Click
        ' Clearing focus keeps key presses going to the form's KeyDown rather than to a focused
        ' button.
        Me.ActiveControl = Nothing
        cmMain.Show(bExtras, New Point(1, bExtras.Height))
    End Sub

    <Name("Open the help")> _
    Sub ShowHelp(<Name("Filename")> ByVal file As String)
        OOP.g.ShowHelp(file)
        AfterAction()
    End Sub

    <Name("Set the credits start")> _
    Sub Credits()
        OOP.g.SetCredits(mMovie.Position, mMovie.FrameRate)
        AfterAction()
    End Sub

    <Name("Set the absolute position")> _
    Sub SetAbsolutePos(<Name("Position")> ByVal pos As Integer)
        mMovie.Position = pos
        AfterAction()
    End Sub

    <Name("Jump to the end")> _
    Sub JumpToTheEnd()
        ' FrameCount - 1 is the last frame because positions count from zero.
        mMovie.Position = mMovie.FrameCount - 1
        AfterAction()
    End Sub

    <Name("Set the relative position")> _
    Sub SetRelativePos(<Name("Position")> ByVal pos As Integer)
        mMovie.Position += pos
        AfterAction()
    End Sub

    <Name("Set start of a cut position")> _
    Sub SetRangeStart()
        ' Cuts are refused while a credits start is set; a warning is shown instead.
        If OOP.p.CreditsStart > 0 Then
            Message.Exclamation(OOP.Res("ResCreditsButCutted2"), OOP.Res("Warning"))
        Else
            mRangeStart = mMovie.Position
        End If
        AfterAction()
    End Sub

    <Name("Set end of a cut position")> _
    Sub SetRangeEnd()
        If OOP.p.CreditsStart > 0 Then
            Message.Exclamation(OOP.Res("ResCreditsButCutted2"), OOP.Res("Warning"))
        ElseIf mRangeStart > -1 AndAlso mRangeStart <= mMovie.Position Then
            If OOP.p.VirtualDubModScript = "" Then
                OOP.p.VirtualDubModScript = "VirtualDub.subset.AddRange(" & mRangeStart.ToString & "," & (mMovie.Position - mRangeStart).ToString & ");"
            Else
                OOP.p.VirtualDubModScript += vbCrLf & "VirtualDub.subset.AddRange(" & mRangeStart.ToString & "," & (mMovie.Position - mRangeStart).ToString & ");"
            End If

            Dim ranges As New Hashtable
            Dim sorter As New ArrayList
            ' Starts as Nothing, which VB's = treats as equal to "", so the first line written
            ' gets no leading line break.
            Dim line As String

            For Each i As String In Split(OOP.p.VirtualDubModScript, vbCrLf)
                If StringHelp.Contains(i, "AddRange") Then
                    Dim pos As Integer = CType(System.Text.RegularExpressions.Regex.Match(i, "^VirtualDub.subset.AddRange\((?<1>\d+),\d+\);$").Result("${1}"), Integer)
                    ' Ranges are keyed by start, so a second range with the same start makes
                    ' Hashtable.Add throw.
                    ranges.Add(pos, CType(System.Text.RegularExpressions.Regex.Match(i, "^VirtualDub.subset.AddRange\(\d+,(?<1>\d+)\);$").Result("${1}"), Integer))
                    sorter.Add(pos)
                ElseIf StringHelp.Contains(i, "VirtualDub") Then
                    If line = "" Then
                        line = i
                    Else
                        line += vbCrLf + i
                    End If
                End If
            Next

            sorter.Sort()

            For Each pos As Integer In sorter
                If line = "" Then
                    line = String.Format("VirtualDub.subset.AddRange({0},{1});", pos, ranges(pos))
                Else
                    line += vbCrLf + String.Format("VirtualDub.subset.AddRange({0},{1});", pos, ranges(pos))
                End If
            Next

            OOP.p.VirtualDubModScript = line

            mRangeStart = -1
            ' The target length shown by the calculator is recomputed from the new range list.
            OOP.g.Calculator.lbTargetLength.Text = OOP.GetLengthStringFromVDScript()
        End If

        AfterAction()
    End Sub

    <Name("Delete the current range")> _
    Sub DeleteRange()
        Dim line As String = ""

        For Each i As String In StringHelp.SplitLines(OOP.p.VirtualDubModScript)
            If StringHelp.Contains(i, ".AddRange") Then
                Dim pos As Integer = CType(StringHelp.GetLeft(StringHelp.GetRight(i, "("), ","), Integer)
                Dim length As Integer = CType(StringHelp.GetLeft(StringHelp.GetRight(i, ","), ")"), Integer)

                If Not (mMovie.Position > pos AndAlso mMovie.Position < pos + length) Then
                    line += i + vbCrLf
                End If
            Else
                line += i + vbCrLf
            End If
        Next

        OOP.p.VirtualDubModScript = line
        OOP.g.Calculator.lbTargetLength.Text = OOP.GetLengthStringFromVDScript()

        AfterAction()
    End Sub

    <Name("Show/hide the buttons")> _
    Sub ShowHideButtons()
        ' The button setting is saved, unlike the track visibility in ShowHideTrackbar.
        OOP.s.HidePreviewButtons = Not OOP.s.HidePreviewButtons
        ShowButtons(Not OOP.s.HidePreviewButtons)
        AfterAction()
    End Sub

    <Name("Show/hide the trackbar")> _
    Sub ShowHideTrackbar()
        pTrack.Visible = Not pTrack.Visible
        AfterAction()
    End Sub

    <Name("Change window size by relative factor")> _
    Sub Zoom(<Name("Factor")> ByVal factor As Single)
        ' The factor is added, not multiplied: 1 + 0.25 gives 1.25, and a negative factor shrinks
        ' the window.
        mSizeFactor += factor
        Normal()
        AfterAction()
    End Sub

    <Name("Show/hide infos")> _
    Sub ShowHideInfos()
        mInfo = Not mInfo
        ' Called without start, so the current frame is saved before reopening and restored after.
        RefreshScript()
        AfterAction()
    End Sub

    <Name("Reload the script")> _
    Sub Reload()
        RefreshScript()
        AfterAction()
    End Sub

    <Name("Close the dialog")> _
    Sub CloseDialog()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Edits the preview menu; OK keeps it in the settings and builds this window's menu anew.
    ''' </summary>
    <Name("Open the menu editor")> _
    Sub OpenMenuEditor()
        Dim f As New DVXMenuEditor(OOP.s.ContextMenuPreview, GetType(PreviewForm), AddressOf OOP.g.GetPreviewMenu)

        If f.ShowDialog() = DialogResult.OK Then
            OOP.s.ContextMenuPreview = f.TheGenericMenuItem
            ' The old table is removed before BuildMenu adds the new one, so the shared list keeps
            ' one entry per window.
            GenericMenuItemsList.Remove(GenericMenuItems)
            BuildMenu()
        End If

        f.Dispose()
    End Sub

    Sub AfterAction()
        ' Clearing focus sends keys to the form's KeyDown; the stored position lets a reopened
        ' preview return to this frame.
        Me.ActiveControl = Nothing
        OOP.g.PreviewLastPosition = mMovie.Position
        DrawTrack()
    End Sub

    Private Sub pVideo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pVideo.DoubleClick
        SwitchWindowState()
    End Sub

    ''' <summary>
    ''' Offset of the cursor from the form's top-left corner at mouse down; MouseMove keeps it, so
    ''' dragging the picture moves the window.
    ''' </summary>
    Public _MovePoint As Point

    Private Sub pVideo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pVideo.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mousePos As Point = MousePosition

            mousePos.X -= _MovePoint.X
            mousePos.Y -= _MovePoint.Y

            Me.Location = mousePos
        End If
    End Sub

    Private Sub pVideo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pVideo.MouseDown
        _MovePoint.X = MousePosition.X - Me.Location.X
        _MovePoint.Y = MousePosition.Y - Me.Location.Y
    End Sub

    <Name("Jump to the previous range position")> _
    Sub JumpToThePreviousRangePos()
        Dim positions As New ObjectList()

        For Each i As VDScript.Range In VDScript.GetRanges(OOP.p.VirtualDubModScript)
            positions.Add(i.StartPosition)
            positions.Add(i.EndPosition)
        Next

        positions.Add(mMovie.Position - 1)
        positions.Sort()

        Try
            mMovie.Position = CType(positions(positions.IndexOf(mMovie.Position - 1) - 1), Integer)
            DrawTrack()
        Catch ex As Exception

        End Try
    End Sub

    <Name("Jump to the next range position")> _
    Sub JumpToTheNextRangePos()
        Dim positions As New ObjectList()

        For Each i As VDScript.Range In VDScript.GetRanges(OOP.p.VirtualDubModScript)
            positions.Add(i.StartPosition)
            positions.Add(i.EndPosition)
        Next

        positions.Add(mMovie.Position + 1)
        positions.Sort()

        Try
            mMovie.Position = CType(positions(positions.IndexOf(mMovie.Position + 1) + 1), Integer)
            DrawTrack()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PreviewForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.ActiveControl = Nothing
    End Sub

    ''' <summary>
    ''' Unregisters this window's menu and event handler, stores the position and window state for
    ''' the next preview, then closes the movie.
    ''' </summary>
    Private Sub PreviewForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GenericMenuItemsList.Remove(GenericMenuItems)
        OOP.g.PreviewLastPosition = mMovie.Position
        OOP.s.PreviewWindowState = WindowState
        OOP.g.Main.Activate()
        RemoveHandler SharedSetPos, AddressOf HandleSetPos
        mMovie.Close()
    End Sub
End Class
