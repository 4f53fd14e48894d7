''' <summary>
''' Draws a group box with a colored border and a caption that sits on the line. OnPaint measures
''' the caption with TextRenderer. It outlines the box in CorDaBorda from y=7, so the line runs
''' through the caption's height. It then fills the caption's rectangle at x=8 with BackColor to
''' blank the line there, and draws the text over it using CorDeFundoDoTitulo as the background. The
''' base OnPaint is not called, so this drawing takes the place of the default frame. Setting either
''' color does not invalidate the control, so a change shows on the next repaint.
''' </summary>
Public Class GroupBoxComBorda
	Inherits System.Windows.Forms.GroupBox

#Region "-=[ Construtores ]=-"

	Public Sub New()
		MyBase.New()
		CorDaBorda = Color.Black
		CorDeFundoDoTitulo = Color.White
	End Sub

#End Region
#Region "-=[ Campos e Propriedades ]=-"
	Private m_CorDaBorda As Color
	Public Property CorDaBorda() As Color
		Get
			Return m_CorDaBorda
		End Get
		Set(ByVal value As Color)
			m_CorDaBorda = value
		End Set
	End Property

	Private m_CorDeFundoDoTitulo As Color
	Public Property CorDeFundoDoTitulo() As Color
		Get
			Return m_CorDeFundoDoTitulo
		End Get
		Set(ByVal value As Color)
			m_CorDeFundoDoTitulo = value
		End Set
	End Property
#End Region
#Region "-=[ Métodos ]=-"
	Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
		With Me
			Dim tamanhoDoTitulo As Size = TextRenderer.MeasureText(.Text, .Font)
			Dim retanguloDoTitulo As Rectangle
			retanguloDoTitulo = New Rectangle()
			retanguloDoTitulo.X = 8
			retanguloDoTitulo.Y = 0
			retanguloDoTitulo.Height = tamanhoDoTitulo.Height
			retanguloDoTitulo.Width = tamanhoDoTitulo.Width
			Dim pincel As Pen = New Pen(CorDaBorda)
			e.Graphics.DrawRectangle(pincel, 0, 7, .Width - 1, .Height - 9)
			pincel.Dispose()
			Using pintura As New SolidBrush(BackColor)
				e.Graphics.FillRectangle(pintura, retanguloDoTitulo)
			End Using
			TextRenderer.DrawText(e.Graphics, MyBase.Text, MyBase.Font, retanguloDoTitulo, MyBase.ForeColor, CorDeFundoDoTitulo)
		End With
	End Sub
#End Region

End Class
