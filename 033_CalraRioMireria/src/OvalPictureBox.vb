Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Visao.Alerta
Public Class OvalPictureBox
    Inherits System.Windows.Forms.PictureBox

    Public Sub New()
        Me.BackColor = Color.DarkGray
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Create a path
        Using p As New GraphicsPath()
            ' Minus 1 keeps the ellipse inside the control. The region clips all drawing, so the
            ' corners show what is behind.
            p.AddEllipse(New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
            ' Set the picturebox to display only this ellipse 
            ' (everything else is transparent)
            Me.Region = New Region(p)
        End Using
    End Sub

    ''' <summary>
    ''' Fills a capsule: end arcs Height wide joined by a top line. E.g. 100x40 gives arcs over x
    ''' 0..40 and 60..100.
    ''' </summary>
    Protected Overrides Sub OnPrint(ByVal e As PaintEventArgs)

        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Angle 90 runs the gradient top to bottom, Aqua to Blue.
        Using br As LinearGradientBrush = New LinearGradientBrush(ClientRectangle, _
           Color.Aqua, Color.Blue, 90)

        Using path As GraphicsPath = New GraphicsPath()
            path.AddArc(New Rectangle(New Point(0, 0), New Size(Height, Height)), 90, _
            180)
            path.AddLine(New Point(CInt(Height / 2), 0), New Point(CInt(Width - Height / 2), 0))
            path.AddArc(New Rectangle(New Point(Width - Height, 0), New Size(Height, _
            Height)), -90, 180)
            path.CloseFigure()
            e.Graphics.FillPath(br, path)

        End Using
        End Using

        MyBase.OnPaint(e)

    End Sub
End Class
End Namespace
