Namespace Global.HyDrawControls
    ''' <summary>
    ''' A caption followed by a line across the rest of the control, heading a group of controls.
    ''' </summary>
    Public Class GroupLine
        Inherits System.Windows.Forms.Control

        Private mvarLineColor As Color = Color.DarkGray
        Private mvarTextColor As Color = SystemColors.ActiveCaption

        Public Sub New()
            ' ResizeRedraw repaints the whole control on every resize, which is needed because the
            ' line's length and vertical position depend on Width and Height.
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            ' TabStop is off, so the heading is skipped by Tab navigation.
            TabStop = False
        End Sub

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
                ' Invalidate makes the next paint draw the new caption.
                Invalidate()
            End Set
        End Property

        Public Property LineColor() As Color
            Get
                Return mvarLineColor
            End Get
            Set(ByVal value As Color)
                mvarLineColor = value
                Invalidate()
            End Set
        End Property

        Public Property TextColor() As Color
            Get
                Return mvarTextColor
            End Get
            Set(ByVal value As Color)
                mvarTextColor = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim TextSize As Size = TextRenderer.MeasureText(e.Graphics, Caption, Font)
            ' The caption is centred vertically with integer division; for a Height of 20 and a
            ' text height of 14 it is drawn at y = 3.
            TextRenderer.DrawText(e.Graphics, Caption, Font, New Point(0, (Height - TextSize.Height) \ 2), mvarTextColor)
            Dim LineY As Integer = Height \ 2
            Using oPen As New Pen(mvarLineColor)
                ' The line starts 2 pixels right of the measured caption and ends at Width - 1,
                ' the last pixel column inside the control.
                e.Graphics.DrawLine(oPen, TextSize.Width + 2, LineY, Width - 1, LineY)
            End Using
        End Sub
    End Class
End Namespace
