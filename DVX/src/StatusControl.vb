' Owner-drawn panel that paints a vertical list of items from top to bottom. Items holds them in
' drawing order, and DrawHight is a shared y cursor. OnPaint resets it to 0, then each item draws
' at the current DrawHight and moves it down by its own height. AddItem and AddIconTitleItem
' append ready-made groups such as a bold header, a divider line, body text and a gap. Each item
' reaches the control through its StatusControl field, which must be set before the item draws or
' reads its font.
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

Public Class StatusControl
    Inherits Control

    ''' <summary>
    ''' Drawing order equals list order, so each item's y position depends on all the items before
    ''' it.
    ''' </summary>
    Public Items As New ArrayList
    ''' <summary>
    ''' Only meaningful during OnPaint, where items read it and move it down while drawing.
    ''' </summary>
    Public DrawHight As Integer
    ''' <summary> Konstruktor </summary>
    Public Sub New()

        ' Default-Settings
        Me.BackColor = Color.White

    End Sub


    ''' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Overrides the CreateParams-Class and adds the extended style WS_EX_CLIENTEDGE.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------------------
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        ' 512 = WS_EX_CLIENTEDGE
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' The OR keeps the styles the base class already set and only adds the edge flag.
            Params.ExStyle = (Params.ExStyle Or 512)
            Return Params
        End Get
    End Property


    ''' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Overrides the OnPaint method and draws the items completely satisfied
    ''' with custom collors and gradients.
    ''' </summary>
    ''' <param name="e">Parameter: PaintEventArgs</param>
    ''' <remarks>OnPaint</remarks>
    ''' ----------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Resetting before drawing makes each repaint start at the top instead of continuing below
        ' the previous paint.
        DrawHight = 0

        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)
        For Each i As Item In Items
            i.Draw(g)
        Next
    End Sub

    Public Sub AddItem(ByVal header As String, ByVal Text As String)
        Dim t1 As New TextItem
        t1.Text = header
        ' StatusControl is set before t1.Font is read, because the Font getter builds its default
        ' from StatusControl.Font.
        t1.StatusControl = Me
        t1.Font = New Font(t1.Font, FontStyle.Bold)
        Items.Add(t1)

        ' Each call lays out a bold header, then a divider, then the body text, then a 10 pixel
        ' gap.
        Dim l1 As New LineItem
        l1.StatusControl = Me
        Items.Add(l1)
        Dim t2 As New TextItem
        t2.Text = Text
        Items.Add(t2)
        t2.StatusControl = Me
        Dim s As New SpaceItem
        s.StatusControl = Me
        Items.Add(s)
    End Sub
    Public Sub AddIconTitleItem(ByVal Text As String, ByVal i As Icon)
        Dim t As New IconTitleItem
        t.Text = Text
        t.StatusControl = Me
        t.Icon = i
        ' Builds a 16 point font in the default font's family; that default needs StatusControl,
        ' which is set two lines above.
        t.Font = New Font(t.Font.FontFamily, 16)
        Items.Add(t)
        Dim s As New SpaceItem
        s.StatusControl = Me
        Items.Add(s)
    End Sub

    Public MustInherit Class Item
        ''' <summary>
        ''' Left margin for text in pixels; IconTitleItem overwrites it once it has an icon.
        ''' </summary>
        Public Offset As Integer = 10
        Public StatusControl As StatusControl
        Public MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class LineItem
        Inherits Item
        Public Overrides Sub Draw(ByVal g As Graphics)

            ' The 1 pixel line sits one pixel below the cursor, and the cursor then moves by 3.
            ' For example, at DrawHight 20 the line is drawn at y 21 and the next item starts at
            ' 23.
            With StatusControl

                ' Linie zeichnen
                Dim r As New Rectangle(0, .DrawHight + 1, .Width, 1)
                Dim b As New LinearGradientBrush(r, Color.DarkGray, Color.White, LinearGradientMode.Horizontal)
                g.FillRectangle(b, r)
                b.Dispose()
                .DrawHight += 3
            End With

        End Sub
    End Class

    Public Class TextItem
        Inherits Item
        Public Text As String = ""
        Private FontValue As Font
        Public Property Font() As Font
            Get
                ' The font is created lazily because StatusControl is unknown at construction, so
                ' reading Font before StatusControl is set fails.
                If FontValue Is Nothing Then FontValue = New Font(StatusControl.Font, FontStyle.Regular)
                Return FontValue
            End Get
            Set(ByVal Value As Font)
                FontValue = Value
            End Set
        End Property

        Public Overrides Sub Draw(ByVal g As Graphics)
            If Text = "" Then Return

            With StatusControl
                ' Measuring within the control width minus Offset wraps long text. For example,
                ' Width 200 and Offset 10 allow 190 pixels per line, and the measured height
                ' covers all wrapped lines.
                Dim size As SizeF = g.MeasureString(Text, Font, .Width - (Me.Offset))

                ' Text zeichnen
                Dim brush As New SolidBrush(Color.Black)
                g.DrawString(Me.Text, Me.Font, brush, New RectangleF(Me.Offset, .DrawHight, size.Width, size.Height))
                ' The height is rounded to whole pixels before the cursor moves.
                .DrawHight += Convert.ToInt32(size.Height)
                brush.Dispose()
            End With
        End Sub
    End Class
    Public Class SpaceItem
        Inherits Item
        Public Overrides Sub Draw(ByVal g As Graphics)
            With StatusControl
                .DrawHight += 10
            End With
        End Sub
    End Class

    Public Class IconTitleItem
        Inherits TextItem
        Public Icon As Icon
        Public Overrides Sub Draw(ByVal g As Graphics)
            If Text = "" Then Return
            With StatusControl
                Dim size As SizeF = g.MeasureString(Text, Font)

                ' The band is a fixed 42 pixels high whatever the font size.
                Dim height As Integer = 42
                ' Gradient-Background zeichnen

                Dim r As New Rectangle(0, .DrawHight, .Width, height)
                Dim b As New LinearGradientBrush(r, Color.DarkGray, Color.White, LinearGradientMode.Horizontal)
                g.FillRectangle(b, r)
                b.Dispose()

                If Icon IsNot Nothing Then
                    ' Text starts 10 pixels right of the icon, so a 32 pixel icon gives Offset 42.
                    ' The icon is centred vertically: (42 - 32) \ 2 puts it 5 pixels below the
                    ' band top.
                    Offset = Icon.Width + 10
                    g.DrawIcon(Icon, 5, .DrawHight + (height - Icon.Height) \ 2)
                End If

                ' Text zeichnen
                Dim brush As New SolidBrush(Color.Black)
                ' Without an icon the text uses the current Offset, 10 by default. Vertical
                ' centring uses integer division, so Font.Height 25 gives (42 - 25) \ 2 = 8.
                g.DrawString(Text, Font, brush, Offset, .DrawHight + ((height - Font.Height) \ 2))
                .DrawHight += height

                brush.Dispose()
            End With
        End Sub
    End Class
End Class
