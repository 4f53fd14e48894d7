' Paints a radio button by hand on the control's own background: a 16-pixel ring at the left, an
' 8-pixel dot only when checked, and the text 20 pixels in, each centred on the control height.
Imports System.Drawing.Drawing2D

Public Class CustomRadioButton
    Inherits RadioButton

    Property CircleColor As Color = Color.Gray
    Property DotColor As Color = Color.Blue

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(BackColor)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim circle As New Rectangle(0, (Height - 16) \ 2, 16, 16)

        Using pen As Pen = New Pen(CircleColor, 2)
            e.Graphics.DrawEllipse(pen, circle)
        End Using

        If Checked Then

            ' The 8-pixel dot at x=4 shares the ring's centre at x=8, so it sits inside the
            ' 16-pixel ring.
            Dim dot As New Rectangle(4, (Height - 8) \ 2, 8, 8)
            Using brush As SolidBrush = New SolidBrush(DotColor)
                e.Graphics.FillEllipse(brush, dot)
            End Using

        End If

        TextRenderer.DrawText(e.Graphics, Text, Font, New Point(20, (Height - Font.Height) \ 2), ForeColor)

    End Sub

End Class
