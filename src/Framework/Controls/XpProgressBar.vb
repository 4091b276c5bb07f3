Imports System.Drawing.Drawing2D

Namespace SwrAnalyzer.Framework.Controls
    ''' <summary>
    ''' Progress bar drawn as a row of gradient steps inside a frame, with a centred text over it.
    ''' </summary>
    Public Class XpProgressBar
        Inherits Control

        ''' <summary>
        ''' Holds the raw value from Position, with no clamping. OnPaint limits only the drawn
        ''' width, so a value below PositionMin is kept too and draws an empty bar.
        ''' </summary>
        Private myPosition As Integer

        Public Property ColorBackGround As Color = Color.White
        Public Property ColorBarBorder As Color = Color.Gray
        Public Property ColorBarCenter As Color = Color.Green
        Public Property ColorText As Color = Color.Black
        Public Property GradientStyle As GradientMode = GradientMode.VerticalCenter
        Public Property PositionMin As Integer = 0
        Public Property PositionMax As Integer = 100
        ''' <summary>
        ''' Width of one step in pixels; SteepDistance is the gap between two steps.
        ''' </summary>
        Public Property SteepWidth As Integer = 2
        ''' <summary>
        ''' The paint loop advances by SteepWidth + SteepDistance. With the defaults, a 2-pixel step
        ''' starts every 3 pixels.
        ''' </summary>
        Public Property SteepDistance As Integer = 1
        Public Property TextShadow As Boolean = False

        Public Sub New()
            ' Every Position change triggers a full repaint, so drawing into an off-screen buffer
            ' avoids visible redraw steps.
            Me.DoubleBuffered = True
        End Sub

        ''' <summary>
        ''' Current value. A value above PositionMax is kept, and drawn as a full bar.
        ''' </summary>
        Public Property Position() As Integer
            Get
                Return myPosition
            End Get
            Set(ByVal value As Integer)
                myPosition = value
                ' Invalidate only queues a repaint, and OnPaint reads myPosition then.
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            ' The text is painted in OnPaint, not by a child control, so a text change must force
            ' a redraw.
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            ' The bar area sits 2 pixels inside the edges, leaving a gap between the 1-pixel frame
            ' and the steps.
            Dim inner As New Rectangle(2, 2, Me.Width - 4, Me.Height - 4)
            Dim fillWidth As Integer
            Dim angle As Single
            ' Each channel is halved. The default Green (0,128,0) gives a dark end of (0,64,0).
            Dim dark As Color = Color.FromArgb(ColorBarCenter.R \ 2, ColorBarCenter.G \ 2, ColorBarCenter.B \ 2)

            g.Clear(ColorBackGround)
            Using borderPen As New Pen(ColorBarBorder)
                g.DrawRectangle(borderPen, 0, 0, Me.Width - 1, Me.Height - 1)
            End Using

            ' The position is scaled into the inner width. For example, a control 104 wide has an
            ' inner width of 100, so position 30 with min 0 and max 100 fills 30 pixels.
            fillWidth = CInt(inner.Width * (myPosition - PositionMin) / (PositionMax - PositionMin))
            ' A position past either end gives a width outside 0..inner.Width. It is clamped here,
            ' so the bar is empty or full.
            fillWidth = Math.Max(0, Math.Min(fillWidth, inner.Width))

            ' Only the two vertical and two horizontal modes map to a straight angle. The diagonal
            ' modes fall to 45 degrees.
            Select Case GradientStyle
                Case GradientMode.Vertical, GradientMode.VerticalCenter
                    angle = 90
                Case GradientMode.Horizontal, GradientMode.HorizontalCenter
                    angle = 0
                Case Else
                    angle = 45
            End Select

            If fillWidth > 0 AndAlso inner.Height > 0 Then
                ' The brush spans the whole inner area, so every step shows its slice of one gradient.
                Using barBrush As New LinearGradientBrush(inner, dark, ColorBarCenter, angle)
                    If GradientStyle = GradientMode.VerticalCenter Or GradientStyle = GradientMode.HorizontalCenter Then
                        ' Dark at both edges, ColorBarCenter in the middle.
                        barBrush.SetBlendTriangularShape(0.5F)
                    End If
                    ' Trace with inner.Left 2, fillWidth 10 and the default step of 3: x is 2, 5,
                    ' 8 and 11. The last width is Min(2, 12 - 11) = 1, so the final step is
                    ' trimmed at the fill edge.
                    For x As Integer = inner.Left To inner.Left + fillWidth - 1 Step SteepWidth + SteepDistance
                        g.FillRectangle(barBrush, x, inner.Top, Math.Min(SteepWidth, inner.Left + fillWidth - x), inner.Height)
                    Next
                End Using
            End If

            Using sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                If TextShadow Then
                    Using shadowBrush As New SolidBrush(Color.FromArgb(128, Color.Black))
                        ' The shadow is drawn first and offset one pixel right and down, so the
                        ' main text lands on top of it.
                        g.DrawString(Me.Text, Me.Font, shadowBrush, New RectangleF(1, 1, Me.Width, Me.Height), sf)
                    End Using
                End If
                Using textBrush As New SolidBrush(ColorText)
                    ' The layout rectangle is the whole control, frame included, so the text is
                    ' centred on the full control.
                    g.DrawString(Me.Text, Me.Font, textBrush, New RectangleF(0, 0, Me.Width, Me.Height), sf)
                End Using
            End Using
        End Sub
    End Class
End Namespace
