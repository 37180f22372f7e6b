' Label that paints its whole background as a left-to-right gradient from BeginColor to EndColor
' and draws its text centred horizontally on top. It replaces the base label's painting entirely.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class GradientLabel
    Inherits Label

    Private cLeft As Color = SystemColors.ActiveCaption
    Private cRight As Color = SystemColors.Control

    Public Property BeginColor() As Color
        Get
            Return cLeft
        End Get
        Set(ByVal Value As Color)
            cLeft = Value
        End Set
    End Property

    Public Property EndColor() As Color
        Get
            Return cRight
        End Get
        Set(ByVal Value As Color)
            cRight = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The gradient runs from x = 0 to x = Width, so the two colours sit exactly at the left
        ' and right edges.
        Dim b As New LinearGradientBrush(New Point(0, 0), New Point(Me.Width, 0), cLeft, cRight)
        Dim r As New Rectangle(0, 0, Me.Width, Me.Height)
        e.Graphics.FillRectangle(b, r)
        b.Dispose()

        Dim brush As New SolidBrush(Me.ForeColor)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        ' The top of the text box is half the height minus half the font height. For example,
        ' Height 30 and Font.Height 14 put the text at y = 8.
        Dim textLayoutRectangle As New RectangleF(0, (Me.Height / 2) - (Me.Font.Height / 2), Me.Width, Me.Height)

        e.Graphics.DrawString(Me.Text, Me.Font, brush, textLayoutRectangle, sf)
        brush.Dispose()
        sf.Dispose()
    End Sub
End Class
